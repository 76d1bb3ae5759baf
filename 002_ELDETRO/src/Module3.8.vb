' Launches external report-printing helpers for sales documents and writes step-numbered trace
' lines when tracing is on. WindowsPrintingCustom reads the report file name and the helper choice
' from distributionparameter and Parameter2, builds a "|PMS|"-delimited argument string, and
' starts a helper once, once per invoice, or once per copy per invoice; cloud mode shells a
' separate app instead. Every trace line goes through LogSaleModifyWindowsPrintStep.
' QuickPrintSale moves a prepared text file into OPERATION\PRINTING and sends it to the printer
' through a batch file or speed1.exe. Both functions trap errors with On Error, so failures end
' the call without reaching the caller.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data
Imports System.Environment
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Net.Sockets

Partial Module Module3
    ''' <summary>
    ''' No return value is ever assigned, so callers always receive Nothing; the outcome shows only
    ''' through message boxes, helper processes and trace lines.
    ''' </summary>
    Public Function WindowsPrintingCustom(ByVal Txfile As String, Optional ByVal RecNm As String = "", Optional ByVal recno As String = "", Optional ByVal StPg As Integer = 0, Optional ByVal EnPg As Integer = 0, Optional ByVal N_Copies As Integer = 0, Optional ByVal PrintToDevice As String = "", Optional ByVal ExtraInfo As String = "", Optional ByVal PartyMobileNumber As String = "", Optional ByVal PartyName As String = "", Optional ByVal eachInvoicePerprint As Boolean = False, Optional ByVal SaleModifyTraceEnabled As Boolean = False)
        Dim xtraStyle As Integer
        ' Any runtime error jumps to ErrPart, which logs step 099 and exits without rethrowing.
        ' This includes the InvalidOperationException thrown when a copy's helper fails to start.
        On Error GoTo ErrPart
        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "001", recno, "ENTER; record=" & RecNm & ", report=" & Txfile & ", mode=" & PrintToDevice & ", copies=" & N_Copies.ToString())
        Dim sql As Object
        Dim Fr As String = String.Empty
        Dim Rec As Integer = 0
        Dim ds As New DataTable
        ' The report file name is Headline10 of the row for RecNm, with single quotes doubled. If
        ' no row exists, Fr stays empty and the check below decides what happens.
        sql = "Select Headline10 From distributionparameter Where recordname='" & Replace(RecNm, "'", "''") & "'"
        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "010", recno, "START report-file database query")
        ds = pmsFillDataTable(sql, ADOStrcnn)
        Rec = ds.Rows.Count
        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "011", recno, "END report-file database query; rows=" & Rec.ToString())
        If Rec > 0 Then
            Fr = ds.Rows(0).Item("Headline10").ToString
        End If
        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "020", recno, "START report-file validation; file=" & Fr)
        ' When the report file check fails, the user is warned and SK_FrmCusparty is closed and
        ' disposed before returning, so nothing is printed.
        If CheckRPTFileForEntry(Fr) = False Then
            LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "021", recno, "FAILED report-file validation; file missing")
            MsgBox("File Name: " & Fr & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Brilelio Server!", MsgBoxStyle.Critical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Function
        End If
        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "022", recno, "END report-file validation")
        Dim PrintingFile As String = String.Empty
        Dim RemStyle As String = String.Empty
        Dim ds1 As New DataTable
        Dim Rec1 As Integer
        Dim WindowCrPrint As String

        ' Any row whose name is WINDOWCR13PRINT or NEWWINDOSPRINT (case-insensitive) with value 1
        ' forces the .NET helper, whatever the record's style.
        sql = "Select Fieldvalue1 From Parameter2 " & _
            "Where (Ucase(FieldName1)='WINDOWCR13PRINT' Or Ucase(FieldName1)='NEWWINDOSPRINT') And Fieldvalue1=1"
        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "030", recno, "START Windows-print configuration query")
        ds1 = pmsFillDataTable(sql, ADOStrcnn)
        Rec1 = ds1.Rows.Count
        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "031", recno, "END Windows-print configuration query; rows=" & Rec1.ToString())
        Dim StartupFolder As String = Application.StartupPath
        WindowCrPrint = StartupFolder & "\pmsprtwn.exe"
        Dim NetPrintHelperPath As String = StartupFolder & "\PmsPrtwnNet4v2.exe"
        If Rec1 > 0 Then
            PrintingFile = NetPrintHelperPath
        Else
            ds1 = New DataTable
            sql = "Select RemarksStyle From distributionparameter Where recordname='" & Replace(RecNm, "'", "''") & "'"
            ds1 = pmsFillDataTable(sql, ADOStrcnn)
            Rec1 = ds1.Rows.Count
            If Rec1 > 0 Then
                ' RemarksStyle is converted implicitly to Integer. 32002 is remapped to 1102 and
                ' 32001 to 1101 before the last two digits are taken.
                xtraStyle = ds1.Rows(0).Item("RemarksStyle").ToString
                If xtraStyle = 32002 Then
                    xtraStyle = 1102
                End If
                If xtraStyle = 32001 Then
                    xtraStyle = 1101
                End If

            End If
            ' The last two characters pick the helper. 32002 becomes 1102, gives "02", and selects
            ' PmsPrtwnNet4v2.exe; 1101 gives "01" and selects pmsprtwn.exe. With no row, xtraStyle
            ' stays 0, Right gives "0", and pmsprtwn.exe is chosen.
            RemStyle = Microsoft.VisualBasic.Right(xtraStyle, 2)
            If RemStyle = "02" Then
                PrintingFile = NetPrintHelperPath
            Else
                PrintingFile = WindowCrPrint
            End If
        End If
        ' Every later branch compares against this resolved path. A result that matches neither
        ' helper path skips both per-copy and per-invoice branches and gets no CLR variable.
        PrintingFile = ResolveIsolatedNetPrintHelperPath(StartupFolder, Fr, PrintingFile)
        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "040", recno, "Resolved print helper=" & PrintingFile & "; printer=" & jkPrinterSetting.PrinterName)
        ds1.Dispose()
        Dim VBPARA1 As String = String.Empty
        Dim PArea As String = String.Empty
        PArea = WArea
        ' This is an exact, case-sensitive match; any other device value takes the helper-process
        ' route.
        If PrintToDevice <> "Bill On Cloud" Then
            ' This per-copy route applies only to pmsprtwn.exe with device "PRINTER" (trimmed,
            ' case-insensitive) and more than one copy. Each copy becomes its own helper run with
            ' a copy count of "1".
            If String.Compare(PrintingFile, WindowCrPrint, True) = 0 AndAlso String.Compare(Trim(PrintToDevice), "PRINTER", True) = 0 AndAlso N_Copies > 1 Then
                If File.Exists(PrintingFile) = False Then
                    LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "041", recno, "FAILED helper-file check; file missing=" & PrintingFile)
                    MsgBox("Print helper file is missing: " & PrintingFile, MsgBoxStyle.Critical, "Printing")
                    Exit Function
                End If

                ' Without eachInvoicePerprint, the whole recno, commas included, is one item. With
                ' the flag, recno "A1, A2" and N_Copies 2 give four sequential runs: A1 twice,
                ' then A2 twice.
                Dim InvoiceNos() As String = {recno}
                If eachInvoicePerprint Then
                    InvoiceNos = Split(recno, ",")
                End If
                For Each recItem In InvoiceNos
                    Dim singleInvoiceNo As String = Trim(recItem)
                    If singleInvoiceNo = String.Empty Then Continue For

                    For copyIndex = 1 To N_Copies
                        ' The field order must match what the helper parses: report, record,
                        ' invoice, pages, copies, device, extra info, a fixed PMS1 tag, operator,
                        ' connection string, work area, printer, three empty fields, then the flag
                        ' as True/False.
                        VBPARA1 = Txfile & "|PMS|" & RecNm & "|PMS|" & singleInvoiceNo & "|PMS|" & StPg & "|PMS|" & EnPg & "|PMS|" & "1" & "|PMS|" & PrintToDevice & "|PMS|" & ExtraInfo & "|PMS|PMS1|PMS|" & LoginOperator & "|PMS|" & ADOStrcnn & "|PMS|" & PArea & "|PMS|" & jkPrinterSetting.PrinterName & "|PMS|" & "|PMS|" & "|PMS|" & "|PMS|" & eachInvoicePerprint
                        VBPARA1 += BuildWhatsAppMobileParam(PartyMobileNumber)

                        Dim startWinCr As New ProcessStartInfo(PrintingFile, VBPARA1)
                        startWinCr.UseShellExecute = False
                        startWinCr.RedirectStandardError = False
                        startWinCr.RedirectStandardOutput = False
                        startWinCr.CreateNoWindow = True

                        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "045", singleInvoiceNo, "START legacy physical copy " & copyIndex.ToString() & " of " & N_Copies.ToString())
                        Using winCrPrintProcess = New Process
                            winCrPrintProcess.StartInfo = startWinCr
                            If winCrPrintProcess.Start() = False Then
                                Throw New InvalidOperationException("The CR9 print helper could not be started for copy " & copyIndex.ToString() & ".")
                            End If
                            ' Waiting makes copies and invoices print strictly in order and blocks
                            ' the caller until each run ends. The exit code is only logged.
                            winCrPrintProcess.WaitForExit()
                            LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "046", singleInvoiceNo, "END legacy physical copy " & copyIndex.ToString() & " of " & N_Copies.ToString() & "; exitCode=" & winCrPrintProcess.ExitCode.ToString())
                        End Using
                    Next
                Next
                LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "090", recno, "WindowsPrintingCustom completed; legacy copies=" & N_Copies.ToString())
                Exit Function
            End If

            ' This per-invoice route is reached for pmsprtwn.exe when the per-copy route did not
            ' apply. It makes one run per trimmed, non-empty invoice and passes N_Copies through
            ' unchanged.
            If eachInvoicePerprint Then
                If String.Compare(PrintingFile, WindowCrPrint, True) = 0 Then
                    Dim recnoMultiPrint As String = String.Empty
                    recnoMultiPrint = recno
                    For Each recItem In Split(recnoMultiPrint, ",")
                        Dim singleInvoiceNo As String = Trim(recItem)
                        If singleInvoiceNo = String.Empty Then
                            Continue For
                        End If
                        ' This layout ends after three empty-field separators with no trailing
                        ' flag value, unlike the strings built for the per-copy route and the
                        ' single run.
                        VBPARA1 = Txfile & "|PMS|" & RecNm & "|PMS|" & singleInvoiceNo & "|PMS|" & StPg & "|PMS|" & EnPg & "|PMS|" & N_Copies & "|PMS|" & PrintToDevice & "|PMS|" & ExtraInfo & "|PMS|PMS1|PMS|" & LoginOperator & "|PMS|" & ADOStrcnn & "|PMS|" & PArea & "|PMS|" & jkPrinterSetting.PrinterName & "|PMS|" & "|PMS|" & "|PMS|" & ""
                        VBPARA1 += BuildWhatsAppMobileParam(PartyMobileNumber)

                        Dim startWinCr9 As New ProcessStartInfo(PrintingFile, VBPARA1)
                        startWinCr9.UseShellExecute = False
                        If String.Compare(PrintingFile, NetPrintHelperPath, True) = 0 Then
                            startWinCr9.EnvironmentVariables("COMPLUS_OnlyUseLatestCLR") = "1"
                        End If
                        startWinCr9.RedirectStandardError = False
                        startWinCr9.RedirectStandardOutput = False
                        startWinCr9.CreateNoWindow = True

                        Using winCr9PrintProcess = New Process
                            winCr9PrintProcess.StartInfo = startWinCr9
                            winCr9PrintProcess.Start()
                            ' Each invoice's run finishes before the next starts, which keeps
                            ' invoices printing in order.
                            winCr9PrintProcess.WaitForExit()
                        End Using

                    Next
                    Exit Function
                End If
            End If

            ' Every remaining case gets one run with the full recno and N_Copies. Splitting
            ' invoices and repeating copies is left to the helper, which receives the flag in the
            ' last field.
            VBPARA1 = Txfile & "|PMS|" & RecNm & "|PMS|" & recno & "|PMS|" & StPg & "|PMS|" & EnPg & "|PMS|" & N_Copies & "|PMS|" & PrintToDevice & "|PMS|" & ExtraInfo & "|PMS|PMS1|PMS|" & LoginOperator & "|PMS|" & ADOStrcnn & "|PMS|" & PArea & "|PMS|" & jkPrinterSetting.PrinterName & "|PMS|" & "|PMS|" & "|PMS|" & "|PMS|" & eachInvoicePerprint
            VBPARA1 += BuildWhatsAppMobileParam(PartyMobileNumber)

            ' The helper's existence is checked before starting it, so a missing executable gives
            ' a message instead of an exception.
            If File.Exists(PrintingFile) = False Then
                LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "041", recno, "FAILED helper-file check; file missing=" & PrintingFile)
                MsgBox("Print helper file is missing: " & PrintingFile, MsgBoxStyle.Critical, "Printing")
                Exit Function
            End If

            Dim startWindowsPrint = New ProcessStartInfo
            startWindowsPrint.FileName = PrintingFile
            startWindowsPrint.Arguments = VBPARA1
            startWindowsPrint.UseShellExecute = False
            ' Only the .NET helper is told, through this variable, to run on the latest installed
            ' CLR. Setting EnvironmentVariables requires UseShellExecute to be False, as set
            ' above.
            If String.Compare(PrintingFile, NetPrintHelperPath, True) = 0 Then
                startWindowsPrint.EnvironmentVariables("COMPLUS_OnlyUseLatestCLR") = "1"
            End If
            startWindowsPrint.RedirectStandardError = False
            startWindowsPrint.RedirectStandardOutput = False
            startWindowsPrint.CreateNoWindow = True
            LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "050", recno, "START helper process; mode=" & PrintToDevice & ", helper=" & PrintingFile)

            ' Unlike the per-copy and per-invoice routes, this does not wait, so the function
            ' returns while the helper is still running. Disposing the Process object releases
            ' only the handle, not the helper.
            Using winWordPrintProcess = New Process
                winWordPrintProcess.StartInfo = startWindowsPrint
                If winWordPrintProcess.Start() Then
                    LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "051", recno, "END helper process start; processId=" & winWordPrintProcess.Id.ToString())
                Else
                    LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "052", recno, "FAILED helper process start; Process.Start returned False")
                End If
            End Using
        Else

            ' Cloud mode acts only on a mobile number of exactly 10 characters; otherwise nothing
            ' is sent, yet completion is still logged.
            If PartyMobileNumber <> "" And PartyMobileNumber.Length = 10 Then
                Dim pdfPath As String = String.Empty
                ' The whole command line is a single string for Shell: pmsCommonApp.exe followed
                ' by a ">>BILLONCLOUD" argument with "|PMS|"-delimited invoice, record, party
                ' name, mobile, an empty field, operator and connection string.
                pdfPath = My.Application.Info.DirectoryPath & "\pmsCommonApp.exe >>BILLONCLOUD|PMS|" & recno & "|PMS|" & RecNm & "|PMS|" & PartyName & "|PMS|" & PartyMobileNumber & "|PMS||PMS|" & LoginOperator & "|PMS|" & ADOStrcnn
                Call Shell(pdfPath, AppWinStyle.Hide, False)
            End If
        End If
        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "090", recno, "WindowsPrintingCustom completed")
        Exit Function
ErrPart:
        ' Only the error number and description are kept, and only when tracing is enabled.
        LogSaleModifyWindowsPrintStep(SaleModifyTraceEnabled, "099", recno, "FAILED: " & Err.Number.ToString() & " | " & Err.Description)
        Exit Function
    End Function

    ''' <summary>
    ''' Does nothing unless tracing is on. Any exception from logging, including Trim on a Nothing
    ''' invoice number, is swallowed, so tracing can never interrupt printing.
    ''' </summary>
    Private Sub LogSaleModifyWindowsPrintStep(ByVal traceEnabled As Boolean, ByVal stepNumber As String, ByVal invoiceNumber As String, ByVal message As String)
        If traceEnabled = False Then Exit Sub
        Try
            LogMessage("SALE-MODIFY [WP-" & stepNumber & "] invoice=" & invoiceNumber.Trim() & " | " & message, "WindowsPrintingCustom", "print.vb")
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Under On Error Resume Next, a failed step such as the move is skipped and the remaining
    ''' steps still run. PFile is ByRef and is cleared on exit; the function returns Nothing.
    ''' </summary>
    Function QuickPrintSale(ByRef PFile As Object) As Object
        On Error Resume Next
        Dim p1, cmd As Object, copied As Object, Temppath As String = String.Empty

        Temppath = WAreaAppPath & "\OPERATION"
        If Directory.Exists(Temppath) = False Then Directory.CreateDirectory(Temppath)
        Temppath = WAreaAppPath & "\OPERATION\PRINTING"
        If Directory.Exists(Temppath) = False Then Directory.CreateDirectory(Temppath)
        ' PFile is appended directly to both folders, so it must start with a backslash. For
        ' example, "\bill.txt" moves WAreaAppPath\bill.txt to
        ' WAreaAppPath\OPERATION\PRINTING\bill.txt.
        File.Move(WAreaAppPath & PFile, Temppath & PFile)
        Dim TmpFileNm As String = String.Empty
        TmpFileNm = Temppath & PFile
        ' If speed1.exe is absent, a batch file copies the text to the prn device with Type;
        ' otherwise speed1 is given the moved file's path.
        If Dir(WAreaAppPath & "\speed1.exe") = "" Then
            p1 = "Type " & TmpFileNm & " > prn"

            ' File number 3 is fixed, and Append.bat is overwritten on every call.
            FileOpen(3, WAreaAppPath & "\Append.bat", OpenMode.Output)
            PrintLine(3, "@Echo off")
            PrintLine(3, p1)
            FileClose(3)
            cmd = WAreaAppPath & "\append.bat"
        Else
            cmd = WAreaAppPath & "\speed1 " & TmpFileNm
        End If
        ' Shell starts the command with window style 3 (maximized with focus) and returns without
        ' waiting for printing to finish.
        copied = Shell(cmd, 3)

        ' Menu3q is reset and PrintDialog is closed even if earlier steps failed.
        Menu3q = 0
        PFile = ""
        PrintDialog.Close()
    End Function


End Module
