' Stands in for the separate programs of the maker that Pmsw_Gst.exe starts with Shell or Process.Start and that are not
' in the repository: pmsGSTNet4.exe (GST returns), PMS-IE.exe (import/export, PMS to PMS), pmsCommonApp.exe (>>MISSINGINV,
' >>LOYALITY, >>SALELOYALTY, >>DATAINTEGRATION, >>BILLONCLOUD, >>INVTEMPLATE), EUTLPMSIE.exe (AWACS/Emilan), PmsPatch.exe
' (IMS patch), pmsclosing.exe (close financial year), pmsUtility.exe / pmsUtility4.exe (SMS and mail),
' pmsProgressBar4.exe, pmsLt.exe (node data copy), PmsUpdater.exe (software update) and PmsLocalUpdateValidator.exe /
' pmsLocalUpdaterNet4.exe (node update). The build copies this one program beside Pmsw_Gst.exe under each of those names.
' It does none of their work: it appends a line to HostPrograms.log beside itself (local time, the name it was started
' under, the arguments as given), gives the answer that means "done, nothing to do" where Pmsw_Gst.exe reads one back,
' and exits with code 0, which is what the updater launch checks.

Module HostProgram

    Function Main(ByVal args As String()) As Integer
        Dim exePath As String = Reflection.Assembly.GetEntryAssembly().Location
        Dim folder As String = Path.GetDirectoryName(exePath)
        Dim startedAs As String = Path.GetFileName(exePath)
        ' Shell splits the one command-line string at its spaces; joined again it is the string the program built.
        Dim arguments As String = String.Join(" ", args)
        WriteRecord(Path.Combine(folder, "HostPrograms.log"), Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & startedAs & vbTab & arguments)

        ' Sale > Ctrl+F9 (>>INVTEMPLATE) loads an invoice or template from xmlInvoiceTemplate.xml after the helper ends and
        ' loads nothing when that file is missing: nothing picked means no file, so one left from an earlier run goes.
        If String.Equals(startedAs, "pmsCommonApp.exe", StringComparison.OrdinalIgnoreCase) AndAlso arguments.StartsWith(">>INVTEMPLATE", StringComparison.OrdinalIgnoreCase) Then
            File.Delete(Path.Combine(folder, "xmlInvoiceTemplate.xml"))
        End If
        Return 0
    End Function

    ''' <summary>Several of these programs can start at once (start-up runs two), so a write that finds the file in use is tried again.</summary>
    Private Sub WriteRecord(ByVal recordFile As String, ByVal line As String)
        For attempt As Integer = 1 To 20
            Try
                File.AppendAllText(recordFile, line & Environment.NewLine)
                Return
            Catch ex As IOException
                Threading.Thread.Sleep(50)
            End Try
        Next
    End Sub

End Module
