' Opens an external analytics tool for a report that is already displayed in a hierarchical flex
' grid. LaunchReportAnalytics checks the grid and looks up the registry definition for the report
' key. It then exports the grid to a CSV named after the key under OPERATION\Analytics and runs
' the analyzer executable with arguments for that CSV and for HTML and PDF outputs, polling until
' the process exits. If the direct run fails, it may retry through an installed dotnet.exe host
' with the analyzer's DLL. The Friend Has...Columns functions test the grid's header row for the
' columns each report layout needs.
Imports System.Data.OleDb
Imports System.IO

Module ReportAnalyticsLauncher
    ''' <summary>
    ''' Each key is looked up in AnalyticsReportRegistry and is also the base name of the .csv,
    ''' .html and .pdf files written under OPERATION\Analytics, so a key must stay a valid file name
    ''' and must not be shared by two reports.
    ''' </summary>
    Public Const DmwDailyInventoryReportKey As String = "Inventory_DMW_Overall"
    Public Const InventoryDwmCompanyReportKey As String = "Inventory_DMW_Company"
    Public Const InventoryDwmPartyReportKey As String = "Inventory_DMW_Party"
    Public Const InventoryPurchaseAllReportKey As String = "Inventory_Purchase_All"
    Public Const InventorySaleAllBillReportKey As String = "Inventory_Sale_All_Bill"
    Public Const InventorySalesSalesManOutstandingReportKey As String = "Inventory_Sales_SalesMan_SalesManOutstanding"
    Public Const SalesManSummarySalesSummaryReportKey As String = "SalesMan_Summary_SalesSummary"
    Public Const SalesManCollectionSalesManCollectionDetailSummaryReportKey As String = "SalesMan_Collection_SalesManCollectionDetailSummary"
    Public Const SalesManContributionHQtrWiseMBOReportKey As String = "SalesMan_Contribution_HQtrWiseMBOReport"
    Public Const SalesManContributionCompanySalesManWiseContributionReportKey As String = "SalesMan_Contribution_CompanySalesManWiseContributionReport"
    Public Const SalesManSalesmanwiseSalesManWiseAnalysisReportKey As String = "Salesman_Salesmanwise_SalesManWiseAnalysisReport"
    Public Const InventorySalesSalesManOutstandingAgewiseReportKey As String = "Inventory_Sales_SalesMan_SalesManOutstanding_Agewise"
    Public Const StockStockBankReportBatchWiseReportKey As String = "Stock_Stock_BankReportBatchWise"
    Public Const AnalysisCollectionReportCompanyWiseReportKey As String = "Analysis_Collection_Report_Company_Wise"
    Public Const AccountsFinalaccountProfitLossReportKey As String = "Accounts_Finalaccount_ProfitLoss"
    Public Const AccountsFinalaccountBalanceSheetReportKey As String = "Accounts_Finalaccount_BalanceSheet"
    Public Const AccountFinalaccountTrialBalanceReportKey As String = "Account_Finalaccount_TrialBalance"
    Public Const ComparativeAnalysisAllSopcStockCompanyWiseReportKey As String = "ComparativeAnalysis_AllSopcStockCompanyWise"
    Public Const ComparativeAnalysisCompanyWiseSopcReportKey As String = "ComparativeAnalysis_CompanyWiseSOPC"
    Public Const TerritoryPastBudgetMonthlyHqtrWiseReportKey As String = "Territory_PastBudget_MonthlyHqtrWise"
    Public Const TerritoryPastBudgetHqtrBudgetPlanningReportKey As String = "Territory_PastBudget_HqtrBudgetPlanning"
    Public Const TerritoryContributionMonthlyOverallVsHqtrReportKey As String = "Territory_Contribution_MonthlyOverallVsHqtr"
    Public Const TerritoryPerformanceMonthlyHqtrWisePerformanceReportKey As String = "Territory_Performance_MonthlyHqtrWisePerformance"
    Public Const TerritoryTargetTargetAchievementHqtrWiseReportKey As String = "Territory_Target_TargetAchievementHqtrWise"
    Public Const TerritoryContributionMonthlyOverallVsProductReportKey As String = "Territory_Contribution_MonthlyOverallVsProduct"
    Public Const TerritoryOverallPerformanceHeadqtrPerformanceReportKey As String = "Territory_OverallPerformance_HeadqtrPerformance"
    Public Const TerritoryProfitHeadQtrByNetReportKey As String = "Territory_Profit_HeadQtrByNet"
    Public Const TerritoryProfitBySaleExpenseReportKey As String = "Territory_Profit_BySaleExpense"
    Public Const TerritoryTargetTargetAchievementReportKey As String = "Territory_Target_TargetAchievement"
    Public Const TerritoryTargetTargetSaleMonthlyReportKey As String = "Territory_Target_TargetSaleMonthly"
    Public Const TerritoryAnalysisTsncTgtPrimarySecCollReportKey As String = "Territory_Analysis_TSNC_TgtPrimarySecColl"
    Public Const ManagementOverallAsmReportKey As String = "Management_OverallPerformance_ASM"
    Public Const ManagementOverallRsmReportKey As String = "Management_OverallPerformance_RSM"
    Public Const ManagementOverallPartyAllReportKey As String = "Management_OverallPerformance_PartyAll"
    Public Const MsrOverallPerformanceReportKey As String = "MSR_OverallPerformance_MSR"
    Public Const ManagementCompByEntityAsmReportKey As String = "Management_CompByEntity_ASM"
    Public Const ManagementMsrAnalysisMonthlyRatioReportKey As String = "Management_MSRAnalysis_MonthlyRatio"
    Public Const ManagementMsrTargetSaleSampleReportKey As String = "Management_MSRAnalysis_TargetSaleSample"

    ''' <summary>
    ''' Fixed-key shortcut for the daily inventory report; its behaviour is the same as calling
    ''' LaunchReportAnalytics with DmwDailyInventoryReportKey.
    ''' </summary>
    Public Sub LaunchDmwDailyInventoryAnalytics(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, reportForm As Object)
        LaunchReportAnalytics(reportGrid, reportForm, DmwDailyInventoryReportKey)
    End Sub

    ''' <summary>
    ''' Runs the whole pipeline in order: guard checks, analyzer lookup, stale-output cleanup, CSV
    ''' export, analyzer run with an optional dotnet retry, then preview display. Every failure path
    ''' shows a message box and returns without throwing, and any runtime error jumps to EH, which
    ''' closes the progress window first.
    ''' </summary>
    Public Sub LaunchReportAnalytics(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, reportForm As Object, reportKey As String)
        Dim diagnosticLog As Object
        Dim progressForm As PmsAnalyticsProgressController = Nothing

        On Error GoTo EH

        ' Row 0 is the header row that the column checks read, so a grid with one row or fewer has
        ' no data to analyse.
        If reportGrid Is Nothing OrElse reportGrid.Rows <= 1 OrElse reportGrid.Cols <= 0 Then
            MessageBox.Show("Please display the report before opening Analytics.", "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim definition = AnalyticsReportRegistry.TryGet(reportKey)
        If definition Is Nothing Then
            MessageBox.Show("Analytics is not registered for this report.", "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The definition decides which report forms may launch it, so the same key cannot be
        ' opened from a window it was not registered for.
        If Not definition.SupportsHost(reportForm) Then
            MessageBox.Show("This Analytics report is not registered for the current report window.", "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Not definition.Validate(reportGrid) Then
            MessageBox.Show(definition.ValidationMessage, "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' An empty path means no candidate file exists. Before the fallback message is shown, the
        ' optional-package updater is tried, and the message appears only when that call returns
        ' False.
        Dim analyticsExe = ResolveAnalyticsExePath(definition)
        If analyticsExe.Length = 0 Then
            If Not common.LaunchMissingOptionalPackageUpdater("analytics") Then
                MessageBox.Show("PMS Report Prototype was not found. Please place PmsReportPrototype.exe in the PMS application folder or Analytics folder.", "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Exit Sub
        End If

        Dim analyticsDir = Path.Combine(Application.StartupPath, "OPERATION\Analytics")
        If Not Directory.Exists(analyticsDir) Then
            Directory.CreateDirectory(analyticsDir)
        End If

        Dim analyticsFile = Path.Combine(analyticsDir, $"{reportKey}.csv")
        Dim analyticsPreviewFile = Path.Combine(analyticsDir, $"{reportKey}.html")
        Dim analyticsPdfFile = Path.Combine(analyticsDir, $"{reportKey}.pdf")
        ' Outputs from an earlier run are deleted first, so the File.Exists checks after the
        ' export and the analyzer run reflect only this attempt.
        If File.Exists(analyticsFile) Then
            File.Delete(analyticsFile)
        End If
        If File.Exists(analyticsPreviewFile) Then
            File.Delete(analyticsPreviewFile)
        End If
        If File.Exists(analyticsPdfFile) Then
            File.Delete(analyticsPdfFile)
        End If

        Dim ownerForm = TryCast(reportForm, Form)
        progressForm = New PmsAnalyticsProgressController(ownerForm)
        progressForm.Show()
        progressForm.SetStatus("Preparing report rows for analytics...")

        modexcel.CopyToExcel(reportGrid, 2, 1, Nothing, reportForm, True, analyticsDir, True, reportKey, False)
        If progressForm IsNot Nothing Then
            progressForm.SetStatus("Building charts and analysis data...")
        End If

        If Not File.Exists(analyticsFile) Then
            CloseAnalyticsProgress(progressForm)
            MessageBox.Show("Analytics export file was not created.", "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The company name comes from the database and is optional; when it is empty, the
        ' --company-name argument is left out entirely.
        Dim companyName = GetAnalyticsCompanyName()
        ' For Inventory_DMW_Overall the arguments look like: --file
        ' "...\OPERATION\Analytics\Inventory_DMW_Overall.csv" --report "<AnalyzerCommand>" --auto
        ' --silent --company-name "<name>" --output-html "...Inventory_DMW_Overall.html"
        ' --output-pdf "...Inventory_DMW_Overall.pdf". Each path is wrapped by QuoteArg so spaces
        ' in folders survive.
        Dim analyticsArgs As String = $"--file {QuoteArg(analyticsFile)} --report {QuoteArg(definition.AnalyzerCommand)} --auto --silent" &
            IIf(companyName.Length > 0, $" --company-name {QuoteArg(companyName)}", "") &
            $" --output-html {QuoteArg(analyticsPreviewFile)}" &
            $" --output-pdf {QuoteArg(analyticsPdfFile)}"
        Dim analyticsStartInfo = CreateAnalyticsProcessStartInfo(analyticsExe, analyticsArgs)
        Dim exitCode = RunAnalyticsProcessAndWait(analyticsStartInfo, progressForm)
        ' A zero exit code alone is not enough: the HTML preview must also exist, because that
        ' file is what gets displayed.
        If exitCode <> 0 OrElse Not File.Exists(analyticsPreviewFile) Then
            Dim dotNetStartInfo = CreateDotNetAnalyticsProcessStartInfo(analyticsExe, analyticsArgs)
            ' The retry happens only when a dotnet host and the analyzer DLL were found and the
            ' first run did not already use dotnet.exe. Without that second condition, the same
            ' failing command would simply run twice. If no retry is possible, the first run's
            ' exit code stands.
            If dotNetStartInfo IsNot Nothing AndAlso Not IsDotNetAnalyticsStartInfo(analyticsStartInfo) Then
                If File.Exists(analyticsPreviewFile) Then
                    File.Delete(analyticsPreviewFile)
                End If
                If File.Exists(analyticsPdfFile) Then
                    File.Delete(analyticsPdfFile)
                End If
                If progressForm IsNot Nothing Then
                    progressForm.SetStatus("Retrying analytics using installed .NET runtime...")
                End If
                exitCode = RunAnalyticsProcessAndWait(dotNetStartInfo, progressForm)
            End If
        End If

        If exitCode <> 0 OrElse Not File.Exists(analyticsPreviewFile) Then
            CloseAnalyticsProgress(progressForm)
            Dim errorMessage As String = "Analytics preview could not be generated." & Environment.NewLine & "Exit code: " & exitCode.ToString() & Environment.NewLine & "Diagnostic log: " & diagnosticLog
            MessageBox.Show(errorMessage, "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            If progressForm IsNot Nothing Then
                progressForm.SetStatus("Opening analytics report...")
            End If
            ' A report form that implements IAnalyticsReportHost shows the preview itself, with a
            ' context stamped with the current time. Any other form gets a standalone viewer that
            ' it owns and that is shown over the main MDI window.
            Dim analyticsHost = TryCast(reportForm, IAnalyticsReportHost)
            If analyticsHost IsNot Nothing Then
                analyticsHost.ShowAnalyticsPreview(New AnalyticsReportContext(definition, analyticsPreviewFile, analyticsPdfFile, DateTime.Now))
            Else
                Dim owner = TryCast(reportForm, Form)
                Dim analyticsViewer As New PmsReportAnalyticsViewer(analyticsPreviewFile, analyticsPdfFile, definition.DisplayName, owner)
                analyticsViewer.Show(pms.MDIForm1)
            End If
            ' The progress window is closed only after the preview has been handed off, so it
            ' stays visible while the viewer is built.
            CloseAnalyticsProgress(progressForm)
        End If
        Exit Sub
EH:
        ' Reached from any runtime error in this sub, including failures in export, process start
        ' or file deletion; Err.Description is shown to the user as is.
        CloseAnalyticsProgress(progressForm)
        MessageBox.Show("Could not open Analytics." & Environment.NewLine & Environment.NewLine & Err.Description, "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' ByRef lets the caller's variable be set to Nothing after closing, so later IsNot Nothing
    ''' checks skip the closed window. On Error Resume Next keeps a failure while closing from
    ''' hiding the original error.
    ''' </summary>
    Private Sub CloseAnalyticsProgress(ByRef progressForm As PmsAnalyticsProgressController)
        On Error Resume Next
        If progressForm IsNot Nothing Then
            progressForm.Close()
            progressForm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Blocks the caller until the process exits, but polls every 80 ms and calls
    ''' Application.DoEvents so the UI, including the progress window, keeps handling messages. The
    ''' status text is rewritten on each pass, replacing whatever the caller set.
    ''' </summary>
    Private Function RunAnalyticsProcessAndWait(startInfo As ProcessStartInfo, progressForm As PmsAnalyticsProgressController) As Integer
        Dim analyticsProcess = System.Diagnostics.Process.Start(startInfo)
        While Not analyticsProcess.HasExited
            If progressForm IsNot Nothing Then
                progressForm.SetStatus("Generating charts, totals and PDF preview...")
            End If
            Application.DoEvents()
            Threading.Thread.Sleep(80)
        End While
        Return analyticsProcess.ExitCode
    End Function

    Private Function CreateAnalyticsProcessStartInfo(analyticsExe As String, analyticsArguments As String) As ProcessStartInfo
        Dim dotNetStartInfo As ProcessStartInfo
        ' The dotnet host is preferred only when ShouldLaunchAnalyticsWithDotNet says so and a
        ' start info could actually be built; otherwise the executable is launched directly.
        If ShouldLaunchAnalyticsWithDotNet(analyticsExe) Then
            dotNetStartInfo = CreateDotNetAnalyticsProcessStartInfo(analyticsExe, analyticsArguments)
            If dotNetStartInfo IsNot Nothing Then
                Return dotNetStartInfo
            End If
        End If
        Dim analyticsDir = Path.GetDirectoryName(analyticsExe)
        ' The working directory is set to the executable's folder so the analyzer finds files
        ' placed beside it; the shell is not used to start it.
        Return New ProcessStartInfo() With {
            .FileName = analyticsExe,
            .Arguments = analyticsArguments,
            .WorkingDirectory = analyticsDir,
            .UseShellExecute = False
        }
    End Function

    ''' <summary>
    ''' Builds "dotnet.exe "&lt;dir&gt;\&lt;name&gt;.dll" &lt;args&gt;" for an analyzer whose DLL
    ''' sits beside its exe with the same base name. Returns Nothing when dotnet.exe cannot be found
    ''' or the DLL is absent, and callers treat that as "no dotnet option".
    ''' </summary>
    Private Function CreateDotNetAnalyticsProcessStartInfo(analyticsExe As String, analyticsArguments As String) As ProcessStartInfo
        Dim analyticsDir = Path.GetDirectoryName(analyticsExe)
        Dim analyticsDll = Path.Combine(analyticsDir, Path.GetFileNameWithoutExtension(analyticsExe) & ".dll")
        Dim dotnetExe = ResolveDotNetExePath()
        If dotnetExe.Length = 0 OrElse Not File.Exists(analyticsDll) Then
            Return Nothing
        End If
        Return New ProcessStartInfo() With {
            .FileName = dotnetExe,
            .Arguments = $"{QuoteArg(analyticsDll)} {analyticsArguments}",
            .WorkingDirectory = analyticsDir,
            .UseShellExecute = False
        }
    End Function

    ''' <summary>
    ''' Only the file name is compared, without case, so any dotnet.exe path counts, whatever folder
    ''' it is in.
    ''' </summary>
    Private Function IsDotNetAnalyticsStartInfo(startInfo As ProcessStartInfo) As Boolean
        If startInfo Is Nothing OrElse startInfo.FileName Is Nothing Then
            Return False
        End If
        Return String.Equals(Path.GetFileName(startInfo.FileName), "dotnet.exe", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Returns True only when all of these hold: a &lt;name&gt;.runtimeconfig.json exists, it
    ''' mentions "framework" or "frameworks" in quotes, hostfxr.dll sits beside the exe, and there
    ''' is no "shared" folder there. Any error reading the file goes to EH and yields False.
    ''' </summary>
    Private Function ShouldLaunchAnalyticsWithDotNet(analyticsExe As String) As Boolean
        On Error GoTo EH
        Dim analyticsDir = Path.GetDirectoryName(analyticsExe)
        Dim runtimeConfig = Path.Combine(analyticsDir, Path.GetFileNameWithoutExtension(analyticsExe) & ".runtimeconfig.json")
        If Not File.Exists(runtimeConfig) Then
            Return False
        End If
        Dim configText = File.ReadAllText(runtimeConfig)
        ' Both spellings are checked because, with the surrounding quotes, "framework" does not
        ' match inside "frameworks".
        If configText.IndexOf("""frameworks""", StringComparison.OrdinalIgnoreCase) < 0 AndAlso
           configText.IndexOf("""framework""", StringComparison.OrdinalIgnoreCase) < 0 Then
            Return False
        End If
        Return File.Exists(Path.Combine(analyticsDir, "hostfxr.dll")) AndAlso Not Directory.Exists(Path.Combine(analyticsDir, "shared"))
EH:
        Return False
    End Function

    ''' <summary>
    ''' Returns the first existing dotnet.exe in a fixed order of candidates, then from PATH, or an
    ''' empty string when none is found. Callers check Length = 0 rather than Nothing.
    ''' </summary>
    Private Function ResolveDotNetExePath() As String
        Dim candidates As New List(Of String)
        ' ProgramW6432 points to the 64-bit Program Files folder even when the current process is
        ' 32-bit, so it is tried before the other Program Files lookups.
        Dim programW6432 = Environment.GetEnvironmentVariable("ProgramW6432")
        If programW6432 IsNot Nothing AndAlso programW6432.Length > 0 Then
            candidates.Add(Path.Combine(programW6432, "dotnet\dotnet.exe"))
        End If
        candidates.Add("C:\Program Files\dotnet\dotnet.exe")
        candidates.Add(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "dotnet\dotnet.exe"))
        candidates.Add(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86), "dotnet\dotnet.exe"))
        For Each candidate In candidates
            If File.Exists(candidate) Then
                Return candidate
            End If
        Next
        Dim pathValue = Environment.GetEnvironmentVariable("PATH")
        If pathValue IsNot Nothing Then
            ' Entries are split on ";" and trimmed. An empty entry leaves just "dotnet.exe", which
            ' File.Exists resolves against the current directory.
            For Each pathItem In pathValue.Split(";"c)
                Dim candidate = Path.Combine(pathItem.Trim(), "dotnet.exe")
                If File.Exists(candidate) Then
                    Return candidate
                End If
            Next
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the first existing candidate in list order, or an empty string. For MSR definitions
    ''' the MSR analyzer paths come first, but the general analyzer paths are still appended, so a
    ''' missing MSR analyzer falls back to the general one.
    ''' </summary>
    Private Function ResolveAnalyticsExePath(definition As AnalyticsReportDefinition) As String
        Dim candidates As New List(Of String)
        If definition IsNot Nothing AndAlso definition.UsesMsrAnalyzer Then
            candidates.Add(Path.Combine(Application.StartupPath, "Analytics\PmsMsrReportPrototype.exe"))
            candidates.Add(Path.Combine(Application.StartupPath, "PmsMsrReportPrototype.exe"))
            candidates.Add("C:\work\PmsCollection\Websites\Utility\ReportToAnalysis\PmsReportPrototype\PmsReportPrototype\bin\Debug\net9.0-windows\PmsMsrReportPrototype.exe")
        End If
        ' The Analytics subfolder is checked before the application folder itself, and the fixed
        ' absolute paths come after both.
        candidates.Add(Path.Combine(Application.StartupPath, "Analytics\PmsReportPrototype.exe"))
        candidates.Add(Path.Combine(Application.StartupPath, "PmsReportPrototype.exe"))
        candidates.Add("C:\work\PmsCollection\Websites\Utility\ReportToAnalysis\PmsReportPrototype\PmsReportPrototype\bin\Debug\net9.0-windows\PmsReportPrototype.exe")
        candidates.Add("D:\Project\PmsReportPrototype\PmsReportPrototype\bin\Debug\net9.0-windows\PmsReportPrototype.exe")

        For Each candidate In candidates
            If File.Exists(candidate) Then
                Return candidate
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' The companyinfo column wins when it holds a non-blank value; otherwise the name column is
    ''' used. If both are empty or fail, the result is an empty string.
    ''' </summary>
    Private Function GetAnalyticsCompanyName() As String
        Dim companyName = ReadCompanyScalar("select companyinfo from company")
        If companyName.Length > 0 Then
            Return companyName
        End If
        Return ReadCompanyScalar("select name from company")
    End Function

    ''' <summary>
    ''' Returns the first column of the first row, trimmed, or an empty string on a null, DBNull or
    ''' any exception, because the empty Catch swallows every error. A new connection is opened and
    ''' disposed for each query.
    ''' </summary>
    Private Function ReadCompanyScalar(query As String) As String
        Try
            Using conn As New OleDbConnection(pms.ADOStrcnn)
                conn.Open()
                Using cmd As New OleDbCommand(query, conn)
                    Dim value = cmd.ExecuteScalar()
                    If value IsNot Nothing AndAlso value IsNot DBNull.Value Then
                        Return value.ToString().Trim()
                    End If
                End Using
            End Using
        Catch
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Unlike the other checks, this one uses exact matching after trimming, ignoring case only.
    ''' "CASH SALE" needs exactly one space, and a header such as "Cash-Sale" would not match.
    ''' </summary>
    Friend Function HasDmwDailyInventoryColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasColumn(reportGrid, "DATE") AndAlso
               HasColumn(reportGrid, "CASH SALE") AndAlso
               HasColumn(reportGrid, "CREDIT SALE") AndAlso
               HasColumn(reportGrid, "TOTAL SALE") AndAlso
               HasColumn(reportGrid, "PURCHASE") AndAlso
               HasColumn(reportGrid, "COLLECTION") AndAlso
               HasColumn(reportGrid, "EXPENSE")
    End Function

    ''' <summary>
    ''' Either header variant is enough; normalization makes "Company Name" and "COMPANY_NAME" both
    ''' match COMPANYNAME.
    ''' </summary>
    Friend Function HasInventoryDwmCompanyColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "COMPANYNAME") OrElse HasNormalizedColumn(reportGrid, "COMPANY")
    End Function

    ''' <summary>
    ''' Needs a party column and at least one amount column. For example, headers "Party" and "Net
    ''' Amt." pass, through PARTY and NETAMT.
    ''' </summary>
    Friend Function HasInventoryDwmPartyColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return (HasNormalizedColumn(reportGrid, "PARTYNAME") OrElse HasNormalizedColumn(reportGrid, "PARTY")) AndAlso
               (HasNormalizedColumn(reportGrid, "NETAMT") OrElse HasNormalizedColumn(reportGrid, "NETAMOUNT") OrElse HasNormalizedColumn(reportGrid, "AMOUNT"))
    End Function

    Friend Function HasInventoryPurchaseAllColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "SNO") AndAlso
               HasNormalizedColumn(reportGrid, "DATE") AndAlso
               HasNormalizedColumn(reportGrid, "INVNO") AndAlso
               HasNormalizedColumn(reportGrid, "COMPANY") AndAlso
               HasNormalizedColumn(reportGrid, "INVAMT")
    End Function

    Friend Function HasInventorySaleAllBillColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "INVNO") AndAlso
               HasNormalizedColumn(reportGrid, "INVDATE") AndAlso
               HasNormalizedColumn(reportGrid, "PARTY") AndAlso
               HasNormalizedColumn(reportGrid, "NETAMT") AndAlso
               HasNormalizedColumn(reportGrid, "SERIESNAME")
    End Function

    Friend Function HasInventorySalesSalesManOutstandingColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "BILLNO") AndAlso
               HasNormalizedColumn(reportGrid, "BILLDATE") AndAlso
               HasNormalizedColumn(reportGrid, "PARTYSALESMANROUTE") AndAlso
               HasNormalizedColumn(reportGrid, "DUE")
    End Function

    Friend Function HasSalesManSummarySalesSummaryColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "PNO") AndAlso
               HasNormalizedColumn(reportGrid, "PRODUCTNAME") AndAlso
               HasNormalizedColumn(reportGrid, "PACKING") AndAlso
               HasNormalizedColumn(reportGrid, "AMT")
    End Function

    Friend Function HasSalesManCollectionSalesManCollectionDetailSummaryColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "SALESMANNAME") AndAlso
               HasNormalizedColumn(reportGrid, "CURRENT") AndAlso
               HasNormalizedColumn(reportGrid, "PREVIOUS") AndAlso
               HasNormalizedColumn(reportGrid, "TOTAL") AndAlso
               HasNormalizedColumn(reportGrid, "CASH") AndAlso
               HasNormalizedColumn(reportGrid, "CHDD") AndAlso
               HasNormalizedColumn(reportGrid, "NOOFPARTY")
    End Function

    Friend Function HasSalesManContributionHQtrWiseMBOColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "HQTRNAME") AndAlso
               HasNormalizedColumn(reportGrid, "TOTALMBOS") AndAlso
               HasNormalizedColumn(reportGrid, "LIVEMBOS") AndAlso
               HasNormalizedColumn(reportGrid, "SALEQ") AndAlso
               HasNormalizedColumn(reportGrid, "CONT")
    End Function

    Friend Function HasSalesManContributionCompanySalesManWiseContributionColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "OVERALLCOMPANYSALESMANDETAILS") AndAlso
               HasNormalizedColumn(reportGrid, "SALES") AndAlso
               HasNormalizedColumn(reportGrid, "OUTSTANDING") AndAlso
               HasNormalizedColumn(reportGrid, "CREDIT")
    End Function

    Friend Function HasSalesManSalesmanwiseSalesManWiseAnalysisColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "DATESALESMAN") AndAlso
               HasNormalizedColumn(reportGrid, "NOOFBILLS") AndAlso
               HasNormalizedColumn(reportGrid, "NOOFPARTY") AndAlso
               HasNormalizedColumn(reportGrid, "NETVALUE") AndAlso
               HasNormalizedColumn(reportGrid, "GROSS")
    End Function

    Friend Function HasComparativeAnalysisAllSopcStockCompanyWiseColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "COMPANY") AndAlso
               HasNormalizedColumn(reportGrid, "OPSTOCKQTY") AndAlso
               HasNormalizedColumn(reportGrid, "OPSTOCKAMT") AndAlso
               HasNormalizedColumn(reportGrid, "PURQTY") AndAlso
               HasNormalizedColumn(reportGrid, "PURAMT") AndAlso
               HasNormalizedColumn(reportGrid, "SALEQTY") AndAlso
               HasNormalizedColumn(reportGrid, "SALEAMT") AndAlso
               HasNormalizedColumn(reportGrid, "CLSTOCKQTY") AndAlso
               HasNormalizedColumn(reportGrid, "CLSTOCKAMT")
    End Function

    Friend Function HasComparativeAnalysisCompanyWiseSopcColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "PRODUCTNAME") AndAlso
               HasNormalizedColumn(reportGrid, "OPQTY") AndAlso
               HasNormalizedColumn(reportGrid, "OPSTOCKVALUE") AndAlso
               HasNormalizedColumn(reportGrid, "PURCHASEQTY") AndAlso
               HasNormalizedColumn(reportGrid, "PURCHASEAMT") AndAlso
               HasNormalizedColumn(reportGrid, "SALESQTY") AndAlso
               HasNormalizedColumn(reportGrid, "SALESAMT") AndAlso
               HasNormalizedColumn(reportGrid, "CLSTOCKQTY") AndAlso
               HasNormalizedColumn(reportGrid, "CLSTOCKAMT")
    End Function

    ''' <summary>
    ''' Normalization keeps digits, so a header "30 Days" becomes 30DAYS and matches.
    ''' </summary>
    Friend Function HasInventorySalesSalesManOutstandingAgewiseColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "PARTYINFO") AndAlso
               HasNormalizedColumn(reportGrid, "DUEDATE") AndAlso
               HasNormalizedColumn(reportGrid, "30DAYS") AndAlso
               HasNormalizedColumn(reportGrid, "60DAYS") AndAlso
               HasNormalizedColumn(reportGrid, "TOTAL")
    End Function

    ''' <summary>
    ''' Accepts either of two batch-stock layouts; a grid passes when every column of at least one
    ''' set is present.
    ''' </summary>
    Friend Function HasStockStockBankReportBatchWiseColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Dim currentStockBatchColumnSet = HasNormalizedColumn(reportGrid, "PRODUCTNAME") AndAlso
               HasNormalizedColumn(reportGrid, "BATCH") AndAlso
               HasNormalizedColumn(reportGrid, "EXPDATE") AndAlso
               HasNormalizedColumn(reportGrid, "CLQTY") AndAlso
               HasNormalizedColumn(reportGrid, "CLAMT")
        Dim companyProductBatchColumnSet = HasNormalizedColumn(reportGrid, "COMPANYPRODUCTNAME") AndAlso
               HasNormalizedColumn(reportGrid, "BATCHNO") AndAlso
               HasNormalizedColumn(reportGrid, "PURRATE") AndAlso
               HasNormalizedColumn(reportGrid, "OPQTY") AndAlso
               HasNormalizedColumn(reportGrid, "PURQTY") AndAlso
               HasNormalizedColumn(reportGrid, "TOTALSALEQTY")
        Return currentStockBatchColumnSet OrElse companyProductBatchColumnSet
    End Function

    ''' <summary>
    ''' Two accepted layouts: a money-receipt style set and a collection-detail style set; either
    ''' one complete set is enough.
    ''' </summary>
    Friend Function HasAnalysisCollectionReportCompanyWiseColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Dim moneyReceiptColumnSet = HasNormalizedColumn(reportGrid, "PARTICULARS") AndAlso
               HasNormalizedColumn(reportGrid, "PAYMODE") AndAlso
               HasNormalizedColumn(reportGrid, "SALESEXEC") AndAlso
               HasNormalizedColumn(reportGrid, "AMT")
        Dim collectionDetailColumnSet = HasNormalizedColumn(reportGrid, "INVNO") AndAlso
               HasNormalizedColumn(reportGrid, "INVDATE") AndAlso
               HasNormalizedColumn(reportGrid, "PARTYNAME") AndAlso
               HasNormalizedColumn(reportGrid, "GROSS") AndAlso
               HasNormalizedColumn(reportGrid, "PAID") AndAlso
               HasNormalizedColumn(reportGrid, "NETAMT")
        Return moneyReceiptColumnSet OrElse collectionDetailColumnSet
    End Function

    ''' <summary>
    ''' The only difference from the balance-sheet check is AMOUNT, so a grid that passes the
    ''' balance-sheet check also passes this one.
    ''' </summary>
    Friend Function HasAccountsFinalaccountProfitLossColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "LIABILITIES") AndAlso
               HasNormalizedColumn(reportGrid, "ASSETS") AndAlso
               HasNormalizedColumn(reportGrid, "GTOTAL")
    End Function

    Friend Function HasAccountsFinalaccountBalanceSheetColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "LIABILITIES") AndAlso
               HasNormalizedColumn(reportGrid, "ASSETS") AndAlso
               HasNormalizedColumn(reportGrid, "AMOUNT") AndAlso
               HasNormalizedColumn(reportGrid, "GTOTAL")
    End Function

    Friend Function HasAccountFinalaccountTrialBalanceColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasNormalizedColumn(reportGrid, "PCODE") AndAlso
               HasNormalizedColumn(reportGrid, "NAME") AndAlso
               HasNormalizedColumn(reportGrid, "DEBIT") AndAlso
               HasNormalizedColumn(reportGrid, "CREDIT") AndAlso
               HasNormalizedColumn(reportGrid, "CLBLDR") AndAlso
               HasNormalizedColumn(reportGrid, "CLBLCR")
    End Function

    ''' <summary>
    ''' Uses substring matching, so these checks are much looser than the exact-set ones. A
    ''' dimension-like header and a metric-like header are each enough; for example "H.Qtr Name"
    ''' contains HQTR and "Net Sale" contains SALE.
    ''' </summary>
    Friend Function HasTerritoryPastBudgetMonthlyHqtrWiseColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasAnyNormalizedColumnContaining(reportGrid, "HQTR", "HQTRNAME", "HEADQTR", "HEADQUARTER", "TERRITORY", "AREA", "PARTICULARS", "PRODUCT", "PRODUCTHQTR") AndAlso
               HasAnyNormalizedColumnContaining(reportGrid, "BUDGET", "TARGET", "SALE", "SALES", "AMOUNT", "AMT", "TOTAL", "ACHIEVEMENT", "QTY", "SHARE")
    End Function

    Friend Function HasTerritoryPastBudgetHqtrBudgetPlanningColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Return HasAnyNormalizedColumnContaining(reportGrid, "HQTR", "HQTRNAME", "HEADQTR", "HEADQUARTER", "TERRITORY", "AREA", "STATE", "PRODUCT", "PRODUCTHQTR", "PARTICULARS", "NAME") AndAlso
               HasAnyNormalizedColumnContaining(reportGrid, "BUDGET", "TARGET", "TGT", "SALE", "SALES", "AMOUNT", "AMT", "QTY", "SHARE", "TOTAL", "PLANNING", "PLAN")
    End Function

    ''' <summary>
    ''' A grid passes when any header looks like a dimension and any header looks like a metric. A
    ''' single header can satisfy both; for example "Product Sale" contains PRODUCT and SALE.
    ''' </summary>
    Friend Function HasTerritoryAnalysisColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Dim dimensionColumnSet = HasAnyNormalizedColumnContaining(reportGrid, "HQTR", "HQTRNAME", "HEADQTR", "HEADQUARTER", "TERRITORY", "AREA", "STATE", "PRODUCT", "PRODUCTNAME", "PRODUCTHQTR", "PARTICULARS", "PARTY", "COMPANY", "NAME", "MONTH")
        Dim metricColumnSet = HasAnyNormalizedColumnContaining(reportGrid, "BUDGET", "TARGET", "TGT", "SALE", "SALES", "NETSALE", "PRIMARY", "SECONDARY", "SEC", "COLLECTION", "COLL", "EXPENSE", "PROFIT", "AMOUNT", "AMT", "VALUE", "GROSS", "COST", "MARGIN", "TOTAL", "ACHIEVEMENT", "ACH", "QTY", "SHARE", "RATIO", "PERCENT", "SAMPLE")
        Return dimensionColumnSet AndAlso metricColumnSet
    End Function

    Friend Function HasManagementOverallColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Dim dimensionColumnSet = HasAnyNormalizedColumnContaining(reportGrid, "MSR", "SALESMAN", "SALESMANNAME", "DSM", "DSMNAME", "ASM", "ASMNAME", "RSM", "RSMNAME", "PARTY", "PARTYNAME", "HQTR", "HQTRNAME", "HEADQTR", "ENTITY", "PRODUCT", "NAME", "PARTICULARS")
        Dim metricColumnSet = HasAnyNormalizedColumnContaining(reportGrid, "TARGET", "TGT", "SALE", "SALES", "NETSALE", "SALEAMT", "PRIMARY", "SECONDARY", "SEC", "COLLECTION", "COLL", "EXPENSE", "PROFIT", "AMOUNT", "AMT", "VALUE", "GROSS", "COST", "MARGIN", "TOTAL", "ACHIEVEMENT", "ACH", "QTY", "SHARE")
        Return dimensionColumnSet AndAlso metricColumnSet
    End Function

    Friend Function HasManagementAnalysisColumns(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean
        Dim dimensionColumnSet = HasAnyNormalizedColumnContaining(reportGrid, "MSR", "SALESMAN", "SALESMANNAME", "ASM", "ASMNAME", "RSM", "RSMNAME", "DSM", "DSMNAME", "ENTITY", "HQTR", "HQTRNAME", "HEADQTR", "PARTY", "PARTYNAME", "PRODUCT", "PRODUCTNAME", "PRODUCTHQTR", "NAME", "PARTICULARS", "MONTH")
        Dim metricColumnSet = HasAnyNormalizedColumnContaining(reportGrid, "TARGET", "TGT", "SALE", "SALES", "NETSALE", "SALEAMT", "SAMPLE", "QTY", "RATIO", "PERCENT", "SHARE", "ACHIEVEMENT", "ACH", "AMOUNT", "AMT", "VALUE", "TOTAL", "COLLECTION", "COLL", "CREDIT", "BILL")
        Return dimensionColumnSet AndAlso metricColumnSet
    End Function

    ''' <summary>
    ''' Trims the header text and compares it ignoring case, but keeps inner spaces and punctuation.
    ''' Only row 0 is read.
    ''' </summary>
    Private Function HasColumn(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, columnName As String) As Boolean
        For column = 0 To reportGrid.Cols - 1
            If String.Equals(reportGrid.get_TextMatrix(0, column).Trim(), columnName, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Both sides go through NormalizeColumnName, so "Inv. No", "INV NO" and "InvNo" all equal
    ''' INVNO. The match must be whole: INVNO does not match "INVNO2".
    ''' </summary>
    Private Function HasNormalizedColumn(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, columnName As String) As Boolean
        Dim normalizedColumnName = NormalizeColumnName(columnName)
        For column = 0 To reportGrid.Cols - 1
            If NormalizeColumnName(reportGrid.get_TextMatrix(0, column)) = normalizedColumnName Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns True as soon as any one of the names passes HasNormalizedColumn, and False for an
    ''' empty list.
    ''' </summary>
    Private Function HasAnyNormalizedColumn(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ParamArray columnNames As String()) As Boolean
        For Each columnName In columnNames
            If HasNormalizedColumn(reportGrid, columnName) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Matches in both directions: the header contains a search term, or a search term contains the
    ''' header. So "NETSALEAMT" matches SALE, and a header "ACH" matches because ACHIEVEMENT
    ''' contains it. Empty normalized strings are skipped, because an empty string is contained in
    ''' every string and would match anything.
    ''' </summary>
    Private Function HasAnyNormalizedColumnContaining(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ParamArray columnNames As String()) As Boolean
        For column = 0 To reportGrid.Cols - 1
            Dim normalizedColumnName = NormalizeColumnName(reportGrid.get_TextMatrix(0, column))
            For Each searchName In columnNames
                ' Search terms are normalized for every header in turn, so a term written with
                ' spaces or punctuation still matches.
                Dim normalizedSearchName = NormalizeColumnName(searchName)
                If normalizedColumnName.Length > 0 AndAlso normalizedSearchName.Length > 0 AndAlso
                   (normalizedColumnName.Contains(normalizedSearchName) OrElse normalizedSearchName.Contains(normalizedColumnName)) Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Keeps only letters and digits, converted to upper case invariantly. For example, "30-Days
    ''' Amt." becomes 30DAYSAMT. A header made only of symbols becomes empty.
    ''' </summary>
    Private Function NormalizeColumnName(value As String) As String
        Dim normalized As String = String.Empty
        For Each ch In value
            If Char.IsLetterOrDigit(ch) Then
                normalized &= Char.ToUpperInvariant(ch)
            End If
        Next
        Return normalized
    End Function

    ''' <summary>
    ''' Wraps the value in double quotes and escapes inner quotes with a backslash: a"b becomes
    ''' "a\"b". Backslashes are left as they are, so Windows paths pass through unchanged.
    ''' </summary>
    Private Function QuoteArg(value As String) As String
        Return """" & value.Replace("""", "\""") & """"
    End Function
End Module
