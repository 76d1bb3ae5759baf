' Keeps local report layouts and print settings in step with zip packages published on a download
' server, and sends old report files back to a web service. UpdateRpt13FromServer compares each
' remote zip's size with the last downloaded copy and starts an asynchronous download. Its
' completion handlers extract the zip, merge the settings tables of the extracted database into
' the database behind G_Con, and then check whether the report engine runtime must be installed.
' UploadRpt9_OnServer zips the report files named in settings and passes them to a chunked,
' retrying upload. CopyMasterRecord copies the non-system tables of a development database into
' the live one, and records each run so it does not repeat.
Imports System.ComponentModel
Imports System.Net
Imports System.Net.WebClient
Imports System.Data.OleDb
Imports PMSWNET.com.telsavia.pmsWebService
Imports Ionic.Zip
Imports System.IO

Public Class JK_CrystalConfigurationUpdation

    ''' <summary>
    ''' Remote package holding report layouts; it is saved as Report_Rpt.zip and extracted into
    ''' WArea\Report_Rpt_Dev.
    ''' </summary>
    Private SourceFile As String = "http://downloads.example/fl/dfile/download/AUTO/Printing/Report_Rpt_Dev/Report_Rpt.zip"
    ''' <summary>
    ''' Remote package holding entry print layouts; it is saved as Entry_Rpt.zip and extracted into
    ''' WArea\Entry_Rpt_Dev.
    ''' </summary>
    Private SourceFilePrint As String = "http://downloads.example/fl/dfile/download/AUTO/Printing/Entry_Rpt_Dev/Entry_Rpt.zip"

    ''' <summary>
    ''' Relative to WArea. The size of the zip already kept here decides whether a package is
    ''' downloaded again.
    ''' </summary>
    Private downloadFolderName As String = "AutoBackup\downloadRpt"
    ''' <summary>
    ''' Set True once each package check finishes without an exception, and again by the entry
    ''' download handler. It is set False only when the connectivity check fails, so a stale True
    ''' can survive from an earlier call.
    ''' </summary>
    Public SuccessOperation As Boolean = False

    ''' <summary>
    ''' Makes a value fit inside a single-quoted DataTable.Select literal by doubling apostrophes,
    ''' so O'Neil becomes O''Neil. A null or DBNull value becomes an empty string, which only
    ''' matches rows whose recordname is empty.
    ''' </summary>
    Private Function GetCrystalSyncFilterValue(ByVal fieldValue As Object) As String

        If IsDBNull(fieldValue) OrElse IsNothing(fieldValue) Then Return String.Empty

        Return fieldValue.ToString().Replace("'", "''")

    End Function

    ''' <summary>
    ''' Relative names are resolved against WArea after their leading backslashes are stripped, so
    ''' "\Rpt\a.rpt" becomes WArea\Rpt\a.rpt. Rooted paths pass through unchanged, and a blank name
    ''' gives an empty path that File.Exists reports as missing.
    ''' </summary>
    Private Function ResolveCrystalAssetPath(ByVal assetName As String) As String

        If assetName.Trim() = String.Empty Then Return String.Empty
        If IO.Path.IsPathRooted(assetName) Then Return assetName

        Return IO.Path.Combine(WArea, assetName.TrimStart("\"c))

    End Function

    ''' <summary>
    ''' Decides whether a text field in a settings row gets the downloaded value. An empty source
    ''' never overwrites, and an empty target is always filled. Otherwise a value is replaced only
    ''' when the source names a .rpt file that exists and the target's file does not. For example,
    ''' target "Old.rpt" with no file on disk and source "New.rpt" present on disk gives True. Any
    ''' other pair of filled values gives False.
    ''' </summary>
    Private Function ShouldRefreshCrystalTextValue(ByVal sourceValue As Object, ByVal targetValue As Object) As Boolean

        Dim sourceText As String = String.Empty
        Dim targetText As String = String.Empty

        If Not IsDBNull(sourceValue) AndAlso Not IsNothing(sourceValue) Then
            sourceText = sourceValue.ToString().Trim()
        End If

        If Not IsDBNull(targetValue) AndAlso Not IsNothing(targetValue) Then
            targetText = targetValue.ToString().Trim()
        End If

        If sourceText = String.Empty Then Return False
        If targetText = String.Empty Then Return True

        If sourceText.ToLower().EndsWith(".rpt") Then

            Dim sourceExists As Boolean = File.Exists(ResolveCrystalAssetPath(sourceText))
            Dim targetExists As Boolean = File.Exists(ResolveCrystalAssetPath(targetText))

            If sourceExists AndAlso Not targetExists Then Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' Updates an existing target row in place from a source row with the same recordname. Only
    ''' columns present in both tables are considered, and the key column recordname is never
    ''' touched. Text columns follow ShouldRefreshCrystalTextValue. Other columns are filled only
    ''' when the target is DBNull and the source is not, so values the user already set are kept.
    ''' The True/False result reports whether any field changed.
    ''' </summary>
    Private Function SyncCrystalConfigurationRow(ByVal sourceRow As DataRow, ByVal targetRow As DataRow) As Boolean

        Dim isChanged As Boolean = False

        For Each column As DataColumn In targetRow.Table.Columns

            If column.ColumnName.ToLower() = "recordname" Then Continue For
            If Not sourceRow.Table.Columns.Contains(column.ColumnName) Then Continue For

            If column.DataType Is GetType(String) Then

                If ShouldRefreshCrystalTextValue(sourceRow(column.ColumnName), targetRow(column.ColumnName)) Then
                    targetRow(column.ColumnName) = sourceRow(column.ColumnName)
                    isChanged = True
                End If

            Else

                If IsDBNull(targetRow(column.ColumnName)) AndAlso Not IsDBNull(sourceRow(column.ColumnName)) Then
                    targetRow(column.ColumnName) = sourceRow(column.ColumnName)
                    isChanged = True
                End If

            End If

        Next

        Return isChanged

    End Function

    ''' <summary>
    ''' Loads the report engine assembly by its full strong name. If that load throws
    ''' FileNotFoundException, the runtime counts as missing. Any other load error shows a message
    ''' and also returns True, because the flag starts True.
    ''' </summary>
    Private Function CRRuntime13Required() As Boolean
        Dim RecompileRequired As Boolean = True
        Try
            Const version As String = "CrystalDecisions.CrystalReports.Engine, Version=13.0.2000.0, Culture=neutral, PublicKeyToken=692fbea5521e1304"
            Dim asmCRv13 = Reflection.Assembly.Load(version)
            RecompileRequired = False
        Catch exFileNot As System.IO.FileNotFoundException
            RecompileRequired = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "PMS")
        End Try
        Return RecompileRequired
    End Function

    ''' <summary>
    ''' Checks both remote packages and downloads either one if the server copy is larger than the
    ''' local zip. The download runs asynchronously: extraction and the database merge happen later
    ''' in DownloadDataCompleted or DownloadDataCompletedEntry, after this method has returned.
    ''' FromMnu is not read here.
    ''' </summary>
    Public Sub UpdateRpt13FromServer(Optional FromMnu As Boolean = False)
        ' Without a reachable public web address, nothing is downloaded and SuccessOperation is
        ' cleared.
        If jkIsConnectedIntx() = False Then
            MessageBox.Show("Internet is not available.", "PMS", MessageBoxButtons.OK, MessageBoxIcon.Information)
            SuccessOperation = False
            Exit Sub
        End If
        Dim UpdateFile As Boolean = False
        ' Creates the download folder and the extraction targets up front, because the handlers
        ' later write into them without checking.
        If Directory.Exists(WArea & "\AutoBackup") = False Then
            Directory.CreateDirectory(WArea & "\AutoBackup")
        End If
        If Directory.Exists(WArea & "\" & downloadFolderName) = False Then
            Directory.CreateDirectory(WArea & "\" & downloadFolderName)
        End If
        If Directory.Exists(WArea & "\Report_Rpt_Dev") = False Then
            Directory.CreateDirectory(WArea & "\Report_Rpt_Dev")
        End If
        If Directory.Exists(WArea & "\Entry_Rpt_Dev") = False Then
            Directory.CreateDirectory(WArea & "\Entry_Rpt_Dev")
        End If
        If Directory.Exists(WArea & "\Report_Rpt") = False Then
            Directory.CreateDirectory(WArea & "\Report_Rpt")
        End If

        Try
            '-----Report-----
            Dim serverLength As Long = 0


            ' A HEAD request returns only headers, so the package size is known without
            ' downloading the package. A failure here is swallowed and leaves serverLength at 0.
            ' Then the comparison below is never true, and nothing is downloaded.
            Try
                Dim httpRequest As WebRequest = WebRequest.Create(SourceFile)
                httpRequest.Method = "HEAD"
                Dim httpResponse = httpRequest.GetResponse
                serverLength = httpResponse.ContentLength
                ' ContentLength is -1 when the server gives no length. A value of zero or less
                ' leaves the whole method, so the entry package is not checked, and
                ' SuccessOperation is not set either.
                If serverLength <= 0 Then
                    httpResponse.Close()
                    Exit Sub
                End If
                httpResponse.Close()
            Catch ex As Exception
            End Try

            Dim downloadedFileName As String = WArea & "\" & downloadFolderName & "\Report_Rpt.zip"
            Dim downloadedFileLength As Long = 0
            If System.IO.File.Exists(downloadedFileName) Then
                Try
                    ' The local size is taken by reading the whole file. An unreadable file counts
                    ' as 0 bytes, which forces a fresh download.
                    downloadedFileLength = IO.File.ReadAllBytes(downloadedFileName).Length
                Catch ex As Exception
                    downloadedFileLength = 0
                End Try
            Else
                downloadedFileLength = 0
            End If
            ' A plain size check stands in for a version check. With a server length of 524288 and
            ' a local zip of 500000 bytes, the package is downloaded. A republished package of
            ' equal or smaller size is not downloaded.
            If serverLength > downloadedFileLength Then
                UpdateFile = True
            Else
                UpdateFile = False
            End If

            If UpdateFile Then
                Dim myWebClient As New System.Net.WebClient()
                Dim myUri As New System.Uri(SourceFile)
                Dim fileNameToSave As String = WArea & "\" & downloadFolderName & "\Report_Rpt.zip"
                ' The handler must be attached before DownloadFileAsync starts. It extracts the
                ' same path that was measured above.
                AddHandler myWebClient.DownloadFileCompleted, AddressOf DownloadDataCompleted
                myWebClient.DownloadFileAsync(myUri, fileNameToSave)
            End If
            ' Set as soon as the download is started, not when it finishes.
            SuccessOperation = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "PMS", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        '---------------------------    
        Try
            '-----Print Entry-----
            Dim serverLengthEntry As Long = 0

            ' Same steps as the report package. The entry package reuses UpdateFile, which is
            ' reassigned before it is read.
            Try
                Dim httpRequestEntry As WebRequest = WebRequest.Create(SourceFilePrint)
                httpRequestEntry.Method = "HEAD"
                Dim httpResponseEntry = httpRequestEntry.GetResponse
                serverLengthEntry = httpResponseEntry.ContentLength
                ' As above, a missing or zero length ends the method here.
                If serverLengthEntry <= 0 Then
                    httpResponseEntry.Close()
                    Exit Sub
                End If
                httpResponseEntry.Close()
            Catch ex As Exception
            End Try

            Dim downloadedFileNameEntry As String = WArea & "\" & downloadFolderName & "\Entry_Rpt.zip"
            Dim downloadedFileLengthEntry As Long = 0
            If System.IO.File.Exists(downloadedFileNameEntry) Then
                Try
                    downloadedFileLengthEntry = IO.File.ReadAllBytes(downloadedFileNameEntry).Length
                Catch ex As Exception
                    downloadedFileLengthEntry = 0
                End Try
            Else
                downloadedFileLengthEntry = 0
            End If
            If serverLengthEntry > downloadedFileLengthEntry Then
                UpdateFile = True
            Else
                UpdateFile = False
            End If

            ' The entry download gets its own WebClient and a separate completion handler that
            ' targets the Entry_Rpt_Dev folder.
            If UpdateFile Then
                Dim myWebClient As New System.Net.WebClient()
                Dim myUri As New System.Uri(SourceFilePrint)
                Dim fileNameToSave As String = WArea & "\" & downloadFolderName & "\Entry_Rpt.zip"
                AddHandler myWebClient.DownloadFileCompleted, AddressOf DownloadDataCompletedEntry
                myWebClient.DownloadFileAsync(myUri, fileNameToSave)
            End If
            SuccessOperation = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "PMS", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        '---------------------------
    End Sub

    ''' <summary>
    ''' Starts a program through the WScript.Shell COM object. Its third argument is the shell's
    ''' wait-on-return flag, so passing exitApp False starts the installer without waiting and then
    ''' closes this application. With True, the call waits for the installer to finish and the
    ''' application keeps running.
    ''' </summary>
    Private Function installsoftware(filename As String, Optional exitApp As Boolean = True, Optional cmdline As String = "")
        Try
            Dim shello = CreateObject("WScript.shell")
            shello.Run(filename & cmdline, 1, exitApp)
            If exitApp = False Then
                Application.Exit()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Runs on download completion. A cancelled or failed download leaves the previous extracted
    ''' files and settings untouched.
    ''' </summary>
    Private Sub DownloadDataCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
        If e.Cancelled Then
            Exit Sub
        End If

        If IsNothing(e.[Error]) = False Then
            Exit Sub
        End If

        '----------------------------
        Dim sourceProtection As String = WArea & "\" & downloadFolderName & "\Report_Rpt.zip"
        Dim targetProtection As String = WArea & "\Report_Rpt_Dev"
        ' Existing files are overwritten, so the merge below reads the freshly downloaded
        ' ReportSetting13.accdb. The extraction result is not checked.
        ExtractFilejk(sourceProtection, targetProtection)
        Dim FileName As String = WArea & "\Report_Rpt_Dev\ReportSetting13.accdb"
        CopyPrintingRecord(FileName)
        ' When the runtime is missing, either the bundled installer is launched, which also exits
        ' the application, or the user is told to install it by hand.
        If CRRuntime13Required() Then
            If System.IO.File.Exists(WArea & "\InstallSupport\CRRuntime_32bit_13_0.msi") Then
                installsoftware(WArea & "\InstallSupport\CRRuntime_32bit_13_0.msi", False)
            Else
                Dim str = "Crystal Report 13 Runtime Needs To Install Now." & Chr(13) & "Please Install It."
                ShowCustomeMsgBoxJK(str, "&Ok", "Install Crystal Report 13 Runtime", "", "1", enmMsgBoxStyle.MsgWarning, 0, Nothing, Nothing, "", False, 3)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entry counterpart of DownloadDataCompleted. It merges DBillCR13.accdb from Entry_Rpt_Dev.
    ''' </summary>
    Private Sub DownloadDataCompletedEntry(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
        If e.Cancelled Then
            Exit Sub
        End If

        If IsNothing(e.[Error]) = False Then
            Exit Sub
        End If
        ' This is the only place where success is recorded after the download has actually
        ' finished.
        SuccessOperation = True
        '----------------------------
        Dim sourceProtection As String = WArea & "\" & downloadFolderName & "\Entry_Rpt.zip"
        Dim targetProtection As String = WArea & "\Entry_Rpt_Dev"
        ExtractFilejk(sourceProtection, targetProtection)
        Dim FileName As String = WArea & "\Entry_Rpt_Dev\DBillCR13.accdb"
        CopyPrintingRecord(FileName)
        If CRRuntime13Required() Then
            If System.IO.File.Exists(WArea & "\InstallSupport\CRRuntime_32bit_13_0.msi") Then
                installsoftware(WArea & "\InstallSupport\CRRuntime_32bit_13_0.msi", False)
            Else
                Dim str = "Crystal Report 13 Runtime Needs To Install Now." & Chr(13) & "Please Install It."
                ShowCustomeMsgBoxJK(str, "&Ok", "Install Crystal Report 13 Runtime", "", "1", enmMsgBoxStyle.MsgWarning, 0, Nothing, Nothing, "", False, 3)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Merges two settings tables, distributionparameter and distributionpara, from the given
    ''' database into the database behind G_Con. Records are matched on recordname through each
    ''' row's first column. Unknown records are inserted whole, and known ones are patched by
    ''' SyncCrystalConfigurationRow. It returns False only when the file is missing. Errors while
    ''' reading or saving are swallowed, so True does not prove anything was written.
    ''' </summary>
    Private Function CopyPrintingRecord(ByVal DbFilename As String) As Boolean
        If System.IO.File.Exists(DbFilename) = False Then
            Return False
        End If
        Dim DBConstr As String = Sk_GetConStr(DbFilename)

        '--------------+ Start Distribution Copy +--------------------------

        Dim dtdist As New DataTable
        ' If the source table cannot be read, dtdist stays empty and the merge below is skipped.
        Try
            Dim da As New OleDbDataAdapter("select * from distributionparameter", DBConstr)
            da.Fill(dtdist)
            da.Dispose()
        Catch ex As Exception

        End Try

        '----------------TO GET NEW CR REPORT RECORD
        Dim drNewDist() As DataRow = dtdist.Select()
        Try
            If drNewDist.Count > 0 Then
                Dim dts As New DataSet
                Dim das As New OleDbDataAdapter("select * from distributionparameter", G_Con.ConnectionString)
                das.SelectCommand.CommandText = "select * from distributionparameter"
                ''update destination
                Dim Mydcomm As New OleDbCommandBuilder(das)
                das.Fill(dts, "tNew")
                Dim dr2 As DataRow
                For i As Integer = 0 To drNewDist.Count - 1
                    ' The source row's first column is taken as its recordname. For a first column
                    ' holding INV1, the filter is recordname='INV1'.
                    Dim drexit = dts.Tables(0).Select("recordname='" & GetCrystalSyncFilterValue(drNewDist(i)(0)) & "'")
                    If Not drexit.Count > 0 Then
                        dr2 = dts.Tables(0).NewRow
                        ' New rows are copied by column position, so source and target tables need
                        ' the same column order.
                        For a As Integer = 0 To drNewDist(i).ItemArray.Length - 1
                            dr2.Item(a) = drNewDist(i).Item(a)
                        Next
                        dts.Tables(0).Rows.Add(dr2)
                    Else
                        ' Changed fields leave the row Modified, so Update below writes it as an
                        ' UPDATE. Rows with no change are not sent.
                        SyncCrystalConfigurationRow(drNewDist(i), drexit(0))
                    End If
                Next

                ' Bracket quoting lets column names with spaces or reserved words appear in the
                ' generated SQL.
                If Mydcomm.QuotePrefix.Length = 0 Then
                    Mydcomm.QuotePrefix = "["
                    Mydcomm.QuoteSuffix = "]"
                End If
                ' Builds the INSERT and UPDATE commands before Update runs, after the quote
                ' characters are set.
                Mydcomm.GetInsertCommand()
                Mydcomm.GetUpdateCommand()
                ' Added rows are sent as INSERTs and Modified rows as UPDATEs. Any failure is
                ' swallowed by the surrounding Catch.
                das.Update(dts, "tNew")
            End If
        Catch ex As Exception
        End Try


        '--------------+ Start Parameter Copy +--------------------------
        Dim dtdistpara As New DataTable
        Try
            ' Same merge as above, applied to the distributionpara table.
            Dim da As New OleDbDataAdapter("select * from distributionpara", DBConstr)
            da.Fill(dtdistpara)
            da.Dispose()
        Catch ex As Exception

        End Try
        '----------------TO GET NEW CR REPORT RECORD
        Dim drNewpDist() As DataRow = dtdistpara.Select()
        Try
            If drNewpDist.Count > 0 Then
                Dim dts As New DataSet
                Dim das As New OleDbDataAdapter("select * from distributionpara", G_Con.ConnectionString)
                das.SelectCommand.CommandText = "select * from distributionpara"
                ''update destination
                Dim MydcommP As New OleDbCommandBuilder(das)
                das.Fill(dts, "tNew")
                Dim dr3 As DataRow
                For i As Integer = 0 To drNewpDist.Count - 1

                    Dim drexit = dts.Tables(0).Select("recordname='" & GetCrystalSyncFilterValue(drNewpDist(i)(0)) & "'")
                    If Not drexit.Count > 0 Then
                        dr3 = dts.Tables(0).NewRow
                        For b As Integer = 0 To drNewpDist(i).ItemArray.Length - 1
                            dr3.Item(b) = drNewpDist(i).Item(b)
                        Next
                        dts.Tables(0).Rows.Add(dr3)
                    Else
                        SyncCrystalConfigurationRow(drNewpDist(i), drexit(0))
                    End If
                Next
                ' Same bracket quoting as for the first table.
                If MydcommP.QuotePrefix.Length = 0 Then
                    MydcommP.QuotePrefix = "["
                    MydcommP.QuoteSuffix = "]"
                End If
                MydcommP.GetInsertCommand()
                MydcommP.GetUpdateCommand()
                das.Update(dts, "tNew")
            End If
        Catch ex As Exception
        End Try

        '--------------+ End +-------------------------------------------------

        Return True
    End Function

    ''' <summary>
    ''' Extracts every entry of the archive into the target folder, overwriting existing files
    ''' without prompting. Any exception gives False.
    ''' </summary>
    Private Function ExtractFilejk(ByVal asFileToExtract As String,
                                ByVal asLocationWhereFileWillBeExtract As String) As Boolean
        Try
            Dim zip As ZipFile = ZipFile.Read(asFileToExtract)
            Dim e As ZipEntry
            For Each e In zip
                e.Extract(asLocationWhereFileWillBeExtract, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
            Next
            zip.Dispose()
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends a HEAD request to a public web address with 5-second timeouts, bypassing any
    ''' configured proxy. Any response means online. Any exception, including an HTTP error status,
    ''' means offline.
    ''' </summary>
    Private Function jkIsConnectedIntx() As Boolean
        Try
            Dim Url As New Uri("http://www.google.com/")
            Dim req As HttpWebRequest = WebRequest.Create(Url)
            req.Method = "HEAD"
            req.Timeout = 5000
            req.ReadWriteTimeout = 5000
            req.Proxy = Nothing
            Using resp As HttpWebResponse = req.GetResponse
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collects the report files named in the settings, zips them under a unique name, uploads the
    ''' zip, and sends a notification mail when the upload succeeds. On Error Resume Next means a
    ''' failing statement is skipped and execution continues with the next one.
    ''' </summary>
    Public Sub UploadRpt9_OnServer()
        On Error Resume Next
        ' Without a registration number, nothing is collected or uploaded.
        If asMdlXML.RegistrationNo.Trim = String.Empty Then Exit Sub
        If Directory.Exists(My.Application.Info.DirectoryPath & "\AutoBackup") = False Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\AutoBackup")
        End If
        If Directory.Exists(My.Application.Info.DirectoryPath & "\AutoBackup\UploadRpt") = False Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\AutoBackup\UploadRpt")
        End If

        '-----------TO CREATE COMPLETE BillSeries Rpt File Name Collection--------
        Dim drA() As DataRow
        Dim dtA As New DataTable
        ' Reads the HEADLINE10 report name for every bill series, plus the default print name
        ' stored for each document type in Parameter2. UNION drops duplicate names.
        Dim daA As New OleDbDataAdapter("SELECT HEADLINE10 as FiledValue2 FROM distributionparameter right outer join billseries on distributionparameter.recordname=billseries.PrintRecordNameWin union select FiledValue2  from Parameter2 where fieldname1='DISTRIBUTION_DEFPRINT' OR fieldname1='PURCHASE_DEFPRINT' OR fieldname1='DEBITNOTE_DEFPRINT' OR fieldname1='CREDITNOTE_DEFPRINT' OR fieldname1='PACKINGSLIP_DEFPRINT' OR fieldname1='TRANSFEROUT_DEFPRINT'", ADOStrcnn)
        daA.Fill(dtA)
        drA = dtA.Select
        '-----------END COMPLETE BillSeries Rpt File Name Collection--------

        Dim currentRptFileName As String = String.Empty
        Dim strZipName As String = String.Empty
        Dim strFullName As String = String.Empty
        Dim strSourceFullName As String = String.Empty
        If drA.Count > 0 Then
            ' The name joins "rpt", the current time as ddMMyy-hhmmsstt, and the registration
            ' number, so repeated uploads do not collide.
            strZipName = "rpt" & Format(Date.Now, "ddMMyy-hhmmsstt") & "_" & asMdlXML.RegistrationNo.ToString & ".zip"
            strFullName = Application.StartupPath & "\AutoBackup\UploadRpt\" & strZipName
            Dim zip01 As New ZipFile
            For i As Integer = 0 To drA.Count - 1
                strSourceFullName = String.Empty
                currentRptFileName = String.Empty
                currentRptFileName = drA(i)(0).ToString.Trim
                If currentRptFileName.Trim <> String.Empty Then

                    ' Names that already contain ".rpt" are used as they are. Otherwise the
                    ' extension is appended, so "Invoice" becomes WArea\Invoice.rpt. Names with no
                    ' file on disk are skipped.
                    If currentRptFileName.ToLower.Contains(".rpt") Then
                        strSourceFullName = WArea & "\" & currentRptFileName.Trim
                    Else
                        strSourceFullName = WArea & "\" & currentRptFileName.Trim & ".rpt"
                    End If

                    If System.IO.File.Exists(strSourceFullName) Then
                        Dim targerAdd As String = ""
                        targerAdd = Application.StartupPath & "\AutoBackup\UploadRpt"
                        ' The second argument evaluates to an empty string, so each file is stored
                        ' at the archive root without its folder path.
                        zip01.AddFile(strSourceFullName, "..\...\".ToString.Replace("..\...\", vbNullString))
                    End If
                End If
            Next

            ' The archive is written only if at least one file was added.
            If zip01.Count > 0 Then
                zip01.Save(strFullName)
                zip01.Dispose()
            Else
                zip01.Dispose()
            End If

        End If

        ' The upload reports success as the string "OK". The mail is sent only in that case.
        Dim vRet = JK_UploadFileOnWebServer(strFullName, strZipName, asMdlXML.RegistrationNo)
        If vRet = "OK" Then

            SendMailjk("Dear sir Upgrading crystal report 13 successful.", "Old Rpt(9) Uploading Information", strZipName, "0000")

        End If
        ' The local zip is deleted whether or not the upload succeeded.
        System.IO.File.Delete(strFullName)
    End Sub

    ''' <summary>
    ''' Builds a mail body from the given text, the upload details, and a NAME : VALUE line for each
    ''' non-empty field of Mytable1000 except rdlog. The body ends with the licence number, and the
    ''' mail is sent through the web service.
    ''' </summary>
    Private Sub SendMailjk(ByVal rBody As String, ByVal rsubject As String, ByVal FileName As String, ByVal ProductID As String)
        Dim CustInfo As New List(Of String)
        For i As Integer = 0 To Mytable1000.Fields.Count - 1
            If IsDBNull(Mytable1000.Fields(i).Value) = False Then
                If Mytable1000.Fields(i).Value.ToString <> String.Empty And Mytable1000.Fields(i).Name.ToLower <> "rdlog" Then
                    CustInfo.Add(Mytable1000.Fields(i).Name.ToUpper & " : " & Mytable1000.Fields(i).Value)
                End If
            End If
        Next
        CustInfo.Add("LIC NO : " & asMdlXML.RegistrationNo.ToString)
        Dim InfObj As String() = CustInfo.ToArray()
        Dim strCustDet As String = String.Join(vbCrLf, InfObj)
        Dim strBody As String = String.Empty
        strBody = rBody & vbCrLf & vbCrLf

        '-----------This is for PMS2 online data---------
        strBody = strBody & vbCrLf & "Upload ID: " & "0000000" & "   , " & Format(Date.Now, "dd-MM-yyyy hh:mm tt") & vbCrLf
        strBody = strBody & vbCrLf & "----Rpt Upload Detail----" & vbCrLf
        strBody = strBody & vbCrLf & "Reg No:      " & asMdlXML.RegistrationNo.ToString
        strBody = strBody & vbCrLf & "File Name:      " & FileName.ToString
        strBody = strBody & vbCrLf & "Uploading Time:   " & Format(Date.Now, "dd-MM-yyyy hh:mm tt")
        strBody = strBody & vbCrLf & "----Customer Detail----" & vbCrLf
        strBody = strBody & vbCrLf & strCustDet
        Dim xx As New ELDETRO.com.telsavia.pmsWebService
        xx.JK_SendCustomMail(rsubject, strBody, True, False, True, True, False)

    End Sub

    ''' <summary>
    ''' Sends a file to the web service in 32 KiB chunks. Each chunk carries its byte offset, so the
    ''' server can place it. For a file of 100000 bytes, the offsets are 0, 32768, 65536 and 98304,
    ''' and the last chunk holds 1696 bytes. It returns "OK" when all chunks are accepted and
    ''' "FAILED" otherwise. An empty licence number is sent as "DEMO".
    ''' </summary>
    Public Function JK_UploadFileOnWebServer(ByVal asFileName As String,
                                             ByVal asFName As String, ByVal rlicno As String) As String


        Dim sourcpath As String = asFileName
        Dim offsetPos As Long = 0
        Dim chunkSize As Integer = 32768 'default to 32k
        Dim totalLength As Long = New System.IO.FileInfo(sourcpath).Length
        Dim PMS As ELDETRO.com.telsavia.pmsWebService = New ELDETRO.com.telsavia.pmsWebService
        Dim iCount As Integer = 0
        Dim kk As Double = totalLength / chunkSize
        Dim jkloop As Integer = 0
        Try
            PMS.Timeout = 30000 '30 seconds
            Using reader As IO.FileStream = New IO.FileStream(sourcpath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                'set position according to the offset passed in
                reader.Position = offsetPos
                Dim bytesRead As Integer = 0
                While (offsetPos < totalLength)
                    ' Lets the UI process messages between chunks, because this loop runs on the
                    ' calling thread.
                    Application.DoEvents()
                    'create a buffer of the max chunk size
                    Dim buffer(chunkSize - 1) As Byte
                    'read the bytes
                    bytesRead = reader.Read(buffer, 0, chunkSize)
                    'see if we have nothing else to read
                    If ((bytesRead = 0)) Then
                        Exit While
                    End If
                    'get the final buffer
                    Dim finalBuffer As Byte() = buffer
                    'if bytes is less than the actual buffer lenth then read the bytes into the final array
                    If (bytesRead <> buffer.Length) Then
                        ' A short final read is copied into an array of exactly bytesRead bytes,
                        ' so no trailing zeros are sent.
                        ReDim finalBuffer(bytesRead - 1)
                        Array.Copy(buffer, finalBuffer, bytesRead)
                    End If
                    Dim retVal As String = ""
                    Dim mmcount As Integer = 0
                    ' Each chunk gets up to six attempts. A "FAIL" from the server and an
                    ' exception are treated the same, and each failure is logged.
                    While mmcount <= 5 'try again when failes Require internet because connection creates
                        Try
                            If rlicno = "" Then
                                retVal = PMS.asUploadPartialFileOnPMSCLOUD(asFName, finalBuffer, offsetPos, "DEMO")
                            Else
                                retVal = PMS.asUploadPartialFileOnPMSCLOUD(asFName, finalBuffer, offsetPos, rlicno)
                            End If
                        Catch ex_1 As Net.WebException
                            retVal = "FAIL"
                            jkWriteUploadRpt9Debug("HTTP upload error :: file=" & asFName & " :: offset=" & offsetPos.ToString() & " :: bytes=" & bytesRead.ToString() & " :: reg=" & (If(rlicno = "", "DEMO", rlicno)) & " :: " & ex_1.Message, ex_1)
                        Catch ex As Exception
                            retVal = "FAIL"
                            jkWriteUploadRpt9Debug("Upload error :: file=" & asFName & " :: offset=" & offsetPos.ToString() & " :: bytes=" & bytesRead.ToString() & " :: reg=" & (If(rlicno = "", "DEMO", rlicno)) & " :: " & ex.Message, Nothing)
                        End Try

                        If (retVal = "FAIL") Then
                            mmcount = mmcount + 1
                            jkloop = jkloop + 1
                            ' mmcount counts failures for the current chunk, while jkloop counts
                            ' them across the whole file.
                            If (mmcount > 5 OrElse jkloop > 500) Then
                                Exit While
                            End If
                        Else
                            Exit While
                        End If
                        Application.DoEvents()
                    End While
                    iCount = iCount + 1
                    ' A chunk that still fails after its retries abandons the upload. The offset
                    ' then advances only after a chunk is accepted.
                    If retVal = "FAIL" Then Return "FAILED"
                    'update the position and loop again
                    offsetPos = offsetPos + (bytesRead)
                End While
            End Using

            Return "OK"
        Catch ex As Exception
            jkWriteUploadRpt9Debug("Upload fatal error :: file=" & asFName & " :: reg=" & (If(rlicno = "", "DEMO", rlicno)) & " :: " & ex.Message, Nothing)
            Return "FAILED"
        End Try
    End Function

    ''' <summary>
    ''' Appends a timestamped entry to a log file in the startup folder. For a WebException that
    ''' carries a response, it also writes the server's response body. Any error while logging is
    ''' ignored so logging never interrupts the upload.
    ''' </summary>
    Private Sub jkWriteUploadRpt9Debug(ByVal message As String, ByVal ex As System.Net.WebException)
        Try
            Dim logFilePath As String = Path.Combine(Application.StartupPath, "UploadRpt9_OnServer.txt")
            Using sw As New StreamWriter(logFilePath, True)
                sw.WriteLine("----- " & Format(Now, "dd/MM/yyyy hh:mm:ss tt") & " -----")
                sw.WriteLine(message)
                If ex IsNot Nothing AndAlso ex.Response IsNot Nothing Then
                    Using response As WebResponse = ex.Response
                        Using reader As New StreamReader(response.GetResponseStream())
                            sw.WriteLine(reader.ReadToEnd())
                        End Using
                    End Using
                End If
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Copies rows from every non-system table of st_devData.accdb into the same-named table of the
    ''' database behind G_Con. Rows are only inserted, and rows whose first primary key value
    ''' already exists are skipped. A master table in the development database records the last
    ''' segment of fileName once it has been applied. It returns "File Not Found", "All Ready
    ''' Updated" or "Successful".
    ''' </summary>
    Public Function CopyMasterRecord(Optional Allowprog As Boolean = False) As String
        Try
            If System.IO.Directory.Exists(WArea & "\Report_Rpt") = False Then
                System.IO.Directory.CreateDirectory(WArea & "\Report_Rpt")
            End If
        Catch ex As Exception

        End Try
        If Not System.IO.File.Exists(WArea & "\" & "st_devData.accdb") Then
            Return "File Not Found"
        End If
        Dim warea_DevDB As String = WArea & "\" & "st_devData.accdb"
        Dim DBConstr As String = Sk_GetConStr(warea_DevDB)

        '---------------------Check if all ready updated---------------
        Try
            Dim dtCheck As New DataTable
            Dim daCheck As New OleDbDataAdapter("select name,companyno from master", DBConstr)
            daCheck.Fill(dtCheck)
            daCheck.Dispose()
            If dtCheck.Rows.Count > 0 Then
                ' Looks up the part of fileName after its last backslash, so a path ending in
                ' \Comp.accdb looks up Comp.accdb. A matching row with companyno above 0 means
                ' this copy already ran.
                Dim dr() As DataRow = dtCheck.Select("name='" & fileName.Substring(fileName.LastIndexOf("\") + 1).ToString & "'")
                If dr.Count > 0 Then
                    If Val(dr(0)(1)) > 0 Then
                        dtCheck.Dispose()
                        Return "All Ready Updated"
                    End If
                End If
            End If
            dtCheck.Dispose()
        Catch ex As Exception
        End Try
        '------------------End Cgecking if All ready updated
        If Allowprog Then
            JK_ShowProgressbar("Copy Data", "Preparing printing setting...", Nothing, 0, 0, "Wait for a while.", False)
            JK_ReSetProgressbar("Copy Data", "Preparing printing setting...", 0, 0, "Wait for a while.", -1)
        End If

        '-----------------Progress Bar---------------------

        Dim dtschema As Data.DataTable = Nothing
        Dim dtpkInfo As Data.DataTable = Nothing
        Try

            Dim con As New OleDb.OleDbConnection
            con.ConnectionString = DBConstr
            con.Open()
            ' The restriction array limits the schema query to user tables; views and system table
            ' types are excluded. The primary key schema is read once for all tables.
            Dim schemaT() As String = New String() {Nothing, Nothing, Nothing, "TABLE"}
            dtschema = con.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, schemaT)
            dtpkInfo = con.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Primary_Keys, New Object() {Nothing, Nothing, Nothing})
            con.Close()
        Catch ex As Exception
        End Try

        Try
            '----------------------------------------------------------

            Dim currentTabel As String = ""
            For i As Integer = 0 To dtschema.Rows.Count - 1
                currentTabel = ""
                currentTabel = dtschema.Rows(i).Item(2).ToString
                ' The schema's third column is TABLE_NAME. Access system tables starting with MSYS
                ' and the import error table are skipped.
                If Left(currentTabel, 4).ToUpper <> "MSYS" And currentTabel.ToUpper <> "CONVERSION ERRORS" Then

                    Dim dtDetBackup As New DataTable
                    Try
                        Dim da As New OleDbDataAdapter("select * from [" & currentTabel & "]", DBConstr)
                        da.Fill(dtDetBackup)
                        da.Dispose()
                    Catch ex As Exception
                    End Try
                    '----------------TO GET NEW CR REPORT RECORD
                    Dim draDet() As DataRow = dtDetBackup.Select()
                    Try
                        If draDet.Count > 0 Then
                            Dim dst As New DataSet
                            Dim dr2 As DataRow
                            Dim daT As OleDbDataAdapter
                            Dim Mydcomm As OleDbCommandBuilder
                            ' A table missing from the target gets no adapter or builder. Its copy
                            ' then ends in the Catch below, and the next table is processed.
                            If TableExists_GetSchema(currentTabel, G_Con.ConnectionString) Then
                                daT = New OleDbDataAdapter("select * from " & currentTabel & "", G_Con.ConnectionString)
                                daT.SelectCommand.CommandText = "select * from " & currentTabel & ""
                                '--------------------
                                ''update destination
                                Mydcomm = New OleDbCommandBuilder(daT)
                                daT.Fill(dst, "tNew")
                            End If
                            Dim KeyRow As String = String.Empty
                            Try

                                ' Column 3 of the primary key schema is COLUMN_NAME. Only the
                                ' first key column found is used for the duplicate check.
                                Dim dr() As DataRow = dtpkInfo.Select("TABLE_NAME='" & currentTabel & "'")
                                If dr.Length > 0 Then KeyRow = dr(0)(3).ToString Else KeyRow = Nothing

                            Catch ex As Exception
                            End Try
                            For j As Integer = 0 To draDet.Count - 1
                                ' Without a key, every source row is added. String keys are quoted
                                ' in the filter and other types are compared unquoted.
                                If KeyRow <> String.Empty Then
                                    If draDet(j)(KeyRow).GetType Is Type.GetType("System.String") Then
                                        If dst.Tables(0).Select(KeyRow & "='" & draDet(j)(KeyRow).ToString & "'").Count > 0 Then Continue For
                                    Else
                                        If dst.Tables(0).Select(KeyRow & "=" & draDet(j)(KeyRow)).Count > 0 Then Continue For
                                    End If
                                End If

                                If dst.Tables.Count > 0 Then dr2 = dst.Tables(0).NewRow

                                Dim cname As String
                                For a As Integer = 0 To draDet(j).ItemArray.Length - 1
                                    cname = String.Empty
                                    cname = draDet(j).Table.Columns(a).ColumnName
                                    ' Values are copied by column name, so every source column
                                    ' must exist in the target table.
                                    dr2.Item(cname) = draDet(j).Item(cname)
                                Next

                                ' A row that breaks a table constraint is dropped silently, and
                                ' the remaining rows are still copied.
                                Try
                                    dst.Tables(0).Rows.Add(dr2)
                                Catch ex As Exception
                                End Try
                            Next
                            If Mydcomm.QuotePrefix.Length = 0 Then
                                Mydcomm.QuotePrefix = "["
                                Mydcomm.QuoteSuffix = "]"
                            End If

                            ' Only an INSERT command is built, because the added rows are the only
                            ' changes to save.
                            Mydcomm.GetInsertCommand()

                            daT.Update(dst, "tNew")
                            Try
                                dst.Dispose()
                                daT.Dispose()
                                Mydcomm.Dispose()
                            Catch ex As Exception
                            End Try
                        End If
                    Catch ex As Exception
                    End Try

                End If 'If currentTabel
            Next

        Catch ex As Exception
        End Try


        If Allowprog Then JK_ReSetProgressbar("Copy Data", "Preparing printing setting...", 0, 0, "Wait for a while.", -1)

        Try
            Dim mycon As New OleDbConnection
            mycon.ConnectionString = DBConstr
            mycon.Open()
            ' Writes the completion marker with companyno 1, which the check above reads to return
            ' "All Ready Updated" on later calls.
            Dim comm As New OleDbCommand("insert into master (name,companyno)values(?,1)", mycon)
            comm.Parameters.AddWithValue("?", fileName.Substring(fileName.LastIndexOf("\") + 1).ToString)
            comm.ExecuteNonQuery()
            comm.Dispose()
            mycon.Close()
            If Allowprog Then JK_CloseProgressbar()
            Return "Successful"
        Catch ex As Exception
            If Allowprog Then JK_CloseProgressbar()
        End Try
    End Function

    ''' <summary>
    ''' Reapplies both settings merges from packages that were already extracted, without
    ''' downloading anything. If either settings database is found, it then runs the same runtime
    ''' check as the download handlers. On Error Resume Next keeps a failing step from stopping the
    ''' rest.
    ''' </summary>
    Public Sub CopyCrystal13SettingRecord()
        On Error Resume Next
        If System.IO.Directory.Exists(WArea & "\Report_Rpt") = False Then
            System.IO.Directory.CreateDirectory(WArea & "\Report_Rpt")
        End If
        Dim RptSide As Boolean = False
        Dim PrintSide As Boolean = False
        Dim FileName As String = WArea & "\Report_Rpt_Dev\ReportSetting13.accdb"
        RptSide = CopyPrintingRecord(FileName)

        FileName = String.Empty
        FileName = WArea & "\Entry_Rpt_Dev\DBillCR13.accdb"
        PrintSide = CopyPrintingRecord(FileName)

        ' CopyPrintingRecord returns True whenever the file exists, so the runtime check runs if
        ' at least one extracted settings database is present.
        If RptSide Or PrintSide Then
            If CRRuntime13Required() Then
                If System.IO.File.Exists(WArea & "\InstallSupport\CRRuntime_32bit_13_0.msi") Then
                    installsoftware(WArea & "\InstallSupport\CRRuntime_32bit_13_0.msi", False)
                Else
                    Dim str = "Crystal Report 13 Runtime Needs To Install Now." & Chr(13) & "Please Install It."
                    ShowCustomeMsgBoxJK(str, "&Ok", "Install Crystal Report 13 Runtime", "", "1", enmMsgBoxStyle.MsgWarning, 0, Nothing, Nothing, "", False, 3)
                End If
            End If
        End If
        Return
    End Sub

End Class
