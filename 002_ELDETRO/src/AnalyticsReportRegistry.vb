''' <summary>
''' Holds a fixed, in-memory catalogue of analytics report definitions and answers lookups against
''' it by key, by host object or by exact host type. The catalogue is built once, when the class is
''' first used: BuildDefinitions adds every entry and runs ValidateDefinitions before the list is
''' stored in the shared Definitions field. The lookups only read that list. Each returns either a
''' single definition or a newly allocated list, so callers never hold the registry's own list.
''' Validation throws from inside a shared field initializer, so a bad entry makes the whole type
''' unusable from its first use rather than failing later during a lookup.
''' </summary>
Friend NotInheritable Class AnalyticsReportRegistry

    ''' <summary>
    ''' Filled exactly once by the shared initializer, and no member here adds to or removes from it
    ''' afterwards, so its order is always the order of the Add calls in BuildDefinitions. If
    ''' ValidateDefinitions throws, the runtime wraps that exception in a
    ''' TypeInitializationException, and every later use of this class fails the same way.
    ''' </summary>
    Private Shared ReadOnly Definitions As List(Of AnalyticsReportDefinition) = BuildDefinitions()

    ''' <summary>
    ''' The private constructor keeps the class from being instantiated; every member is Shared and
    ''' works on the single Definitions list.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Finds one definition by key with a linear scan. The comparison is ordinal and
    ''' case-insensitive, the same comparer ValidateDefinitions uses for its duplicate check, so at
    ''' most one entry can match. For example, "inventory_dmw_overall" returns the
    ''' "Inventory_DMW_Overall" entry.
    ''' </summary>
    Public Shared Function TryGet(reportKey As String) As AnalyticsReportDefinition
        ' Null, empty or whitespace-only keys return Nothing without scanning, since validation
        ' guarantees no stored key is blank.
        If String.IsNullOrWhiteSpace(reportKey) Then Return Nothing

        For Each definition As AnalyticsReportDefinition In Definitions
            If String.Equals(definition.Key, reportKey, StringComparison.OrdinalIgnoreCase) Then
                Return definition
            End If
        Next

        ' Nothing means the key is unknown; callers must test for it, because no exception is
        ' raised.
        Return Nothing
    End Function

    ''' <summary>
    ''' Shortcut for the entries whose host type is exactly Form11New. With the catalogue as built,
    ''' that is the first eleven entries, Inventory_DMW_Overall through
    ''' Account_Finalaccount_TrialBalance, in that order.
    ''' </summary>
    Public Shared Function GetForForm11() As List(Of AnalyticsReportDefinition)
        Return GetForHostType(GetType(Form11New))
    End Function

    Public Shared Function GetAll() As List(Of AnalyticsReportDefinition)
        ' Returns a new list holding the same definition references. Callers may add, remove or
        ' reorder items without affecting the registry, but the definition objects themselves are
        ' shared, not cloned.
        Return New List(Of AnalyticsReportDefinition)(Definitions)
    End Function

    ''' <summary>
    ''' Filters by asking each definition's own SupportsHost whether it accepts the given host
    ''' object, so the matching rule lives in AnalyticsReportDefinition, not here. Results keep
    ''' catalogue order, and an empty list, never Nothing, comes back when nothing matches.
    ''' </summary>
    Public Shared Function GetForHost(reportHost As Object) As List(Of AnalyticsReportDefinition)
        Dim matches As New List(Of AnalyticsReportDefinition)()

        For Each definition As AnalyticsReportDefinition In Definitions
            If definition.SupportsHost(reportHost) Then
                matches.Add(definition)
            End If
        Next

        Return matches
    End Function

    ''' <summary>
    ''' Unlike GetForHost, this needs no host instance: it compares each stored ExpectedHostType
    ''' directly against the requested type.
    ''' </summary>
    Private Shared Function GetForHostType(hostType As Type) As List(Of AnalyticsReportDefinition)
        Dim matches As New List(Of AnalyticsReportDefinition)()

        For Each definition As AnalyticsReportDefinition In Definitions
            ' Type objects are unique per type within the runtime, so Is works as an exact-type
            ' test here, and a subclass of the stored host type does not match.
            If definition.ExpectedHostType Is hostType Then
                matches.Add(definition)
            End If
        Next

        ' An empty list is returned when no entry uses hostType.
        Return matches
    End Function

    ''' <summary>
    ''' Creates the full catalogue in display order and validates it before handing it to the
    ''' Definitions initializer. Each entry is one AnalyticsReportDefinition constructor call with
    ''' twelve positional arguments, so a new entry must keep the same argument order as its
    ''' neighbours.
    ''' </summary>
    Private Shared Function BuildDefinitions() As List(Of AnalyticsReportDefinition)
        Dim definitions As New List(Of AnalyticsReportDefinition)()

        ' The first eleven entries share Form11New as host type and are what GetForForm11 returns.
        ' Each one pairs its key with its own ReportAnalyticsLauncher column-check delegate
        ' wrapped in an AnalyticsGridValidator.
        definitions.Add(New AnalyticsReportDefinition(
            "Inventory_DMW_Overall",
            "D-W-M Overall Analytics",
            "Inventory",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasDmwDailyInventoryColumns),
            "mnurptdailysalecomp",
            "Please display the Daily/Weekly/Monthly Overall report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Inventory_DMW_Company",
            "D-W-M Company Analytics",
            "Inventory",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasInventoryDwmCompanyColumns),
            "mnurptdailycompanywise",
            "Please display the Daily/Weekly/Monthly Company Wise report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Inventory_DMW_Party",
            "D-W-M Party Analytics",
            "Inventory",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasInventoryDwmPartyColumns),
            "mnurptdailyparty",
            "Please display the Daily/Weekly/Monthly Party Wise report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Inventory_Purchase_All",
            "Purchase All Analytics",
            "Inventory",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasInventoryPurchaseAllColumns),
            "mnupurrptall",
            "Please display the Purchase ALL Bill Wise report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Inventory_Sale_All_Bill",
            "Sale All Bill Analytics",
            "Inventory",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasInventorySaleAllBillColumns),
            "mnurptsalebill",
            "Please display the Sale All Bill Wise report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Inventory_Sales_SalesMan_SalesManOutstanding_Agewise",
            "Salesman Outstanding Agewise Analytics",
            "Inventory",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasInventorySalesSalesManOutstandingAgewiseColumns),
            "mnuanalysisoutall",
            "Please display the Salesman Outstanding Agewise report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Stock_Stock_BankReportBatchWise",
            "Stock Bank Report Batch Wise Analytics",
            "Stock",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasStockStockBankReportBatchWiseColumns),
            "StockReportDetailBatchwiseToolStripMenuItem",
            "Please display the Stock Bank Report Batch Wise report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Analysis_Collection_Report_Company_Wise",
            "Collection Company Wise Analytics",
            "Collection",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasAnalysisCollectionReportCompanyWiseColumns),
            "mnuanalysiscollectioncomp",
            "Please display the Collection Report Company Wise report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Accounts_Finalaccount_ProfitLoss",
            "Final Account Profit and Loss Analytics",
            "Accounts",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasAccountsFinalaccountProfitLossColumns),
            "mnuaccountledgerprofit",
            "Please display the Final Account Profit and Loss report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Accounts_Finalaccount_BalanceSheet",
            "Final Account Balance Sheet Analytics",
            "Accounts",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasAccountsFinalaccountBalanceSheetColumns),
            "mnuaccountledgerbalance",
            "Please display the Final Account Balance Sheet report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        ' This key starts with Account_, while the two entries above start with Accounts_. TryGet
        ' compares whole keys, ignoring only letter case, so callers must pass this exact
        ' spelling.
        definitions.Add(New AnalyticsReportDefinition(
            "Account_Finalaccount_TrialBalance",
            "Final Account Trial Balance Analytics",
            "Accounts",
            GetType(Form11New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasAccountFinalaccountTrialBalanceColumns),
            "mnuaccountledgertrial",
            "Please display the Final Account Trial Balance report before opening this Analytics preview.",
            True,
            False,
            Nothing,
            Nothing,
            False))

        ' Form111New becomes the host type from here on. These entries pass text as the tenth
        ' argument, where the Form11New entries above pass Nothing.
        definitions.Add(New AnalyticsReportDefinition(
            "Territory_PastBudget_MonthlyHqtrWise",
            "Territory Past Budget Monthly HQtr Wise Analytics",
            "Territory",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryPastBudgetMonthlyHqtrWiseColumns),
            "mnuterritorycriticalanalysispasthead",
            "Please display the Territory Past Budget Monthly HQtr Wise report before opening this Analytics preview.",
            True,
            False,
            "Monthly HQtr Wise Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Territory_PastBudget_HqtrBudgetPlanning",
            "Territory Hqtr Budget Planning Analytics",
            "Territory",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryPastBudgetHqtrBudgetPlanningColumns),
            "mnuterrhqtrbudget",
            "Please display the Territory Hqtr Budget Planning report before opening this Analytics preview.",
            True,
            False,
            "Hqtr Budget Planning Analytics",
            Nothing,
            False))

        ' HasTerritoryAnalysisColumns is shared by the ten entries from here through
        ' Territory_Target_TargetSaleMonthly, so changing that one check affects all ten
        ' definitions at once.
        definitions.Add(New AnalyticsReportDefinition(
            "Territory_Contribution_MonthlyOverallVsProduct",
            "Territory Monthly Overall vs Product Analytics",
            "Territory",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryAnalysisColumns),
            "mnuterritorycriticalanalysiscontributionproduct",
            "Please display the Territory Monthly Overall vs Product report before opening this Analytics preview.",
            True,
            False,
            "Monthly Overall vs Product Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Territory_Contribution_MonthlyOverallVsHqtr",
            "Territory Monthly Overall vs HQtr Analytics",
            "Territory",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryAnalysisColumns),
            "mnuterritorycriticalanalysiscontributionhead",
            "Please display the Territory Monthly Overall vs HQtr report before opening this Analytics preview.",
            True,
            False,
            "Monthly Overall vs HQtr Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Territory_Performance_MonthlyHqtrWisePerformance",
            "Territory Monthly HQtr Wise Performance Analytics",
            "Territory",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryAnalysisColumns),
            "mnuterritorycriticalanalysisterritoryhead",
            "Please display the Territory Monthly HQtr Wise Performance report before opening this Analytics preview.",
            True,
            False,
            "Monthly HQtr Wise Performance Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Territory_OverallPerformance_HeadqtrPerformance",
            "Territory Headqtr Performance Analytics",
            "Territory",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryAnalysisColumns),
            "mnuterritorycriticalanalysisoverallhqtr",
            "Please display the Territory Headqtr Performance report before opening this Analytics preview.",
            True,
            False,
            "Headqtr Performance Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Territory_Analysis_TSNC_TgtPrimarySecColl",
            "Territory TGT Primary Sec Coll Analytics",
            "Territory",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryAnalysisColumns),
            "mnuterranalysisTgt",
            "Please display the TGT / Primary / Sec / Coll. report before opening this Analytics preview.",
            True,
            False,
            "TGT Primary Sec Coll Analytics",
            Nothing,
            False))

        ' The category changes to "Profit & Target" while the host type stays Form111New. The
        ' host/source uniqueness check in ValidateDefinitions still spans every Form111New entry,
        ' whatever its category.
        definitions.Add(New AnalyticsReportDefinition(
            "Territory_Profit_HeadQtrByNet",
            "Territory Head Qtr by Net Analytics",
            "Profit & Target",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryAnalysisColumns),
            "mnuterritorycriticalprofitanalysisheadqtr",
            "Please display the Territory Head Qtr by Net report before opening this Analytics preview.",
            True,
            False,
            "Head Qtr by Net Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Territory_Profit_BySaleExpense",
            "Territory Sale Expense Analytics",
            "Profit & Target",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryAnalysisColumns),
            "mnuterritorycriticalprofitanalysisheadsalesexp",
            "Please display the Territory By Sales/Expense report before opening this Analytics preview.",
            True,
            False,
            "Sale Expense Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Territory_Target_TargetAchievement",
            "Territory Target Achievement Analytics",
            "Profit & Target",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryAnalysisColumns),
            "mnuterrtargetachive",
            "Please display the Territory Target Achievement report before opening this Analytics preview.",
            True,
            False,
            "Target Achievement Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Territory_Target_TargetAchievementHqtrWise",
            "Territory Target Achievement HQtr Wise Analytics",
            "Profit & Target",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryAnalysisColumns),
            "mnuterrtargetachivehead",
            "Please display the Territory Target Achievement Head Qtr report before opening this Analytics preview.",
            True,
            False,
            "Target Achievement HQtr Wise Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Territory_Target_TargetSaleMonthly",
            "Territory Target Sale Monthly Analytics",
            "Profit & Target",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasTerritoryAnalysisColumns),
            "mnuterrtargetmonth",
            "Please display the Territory Target / Sale Report Monthly before opening this Analytics preview.",
            True,
            False,
            "Target Sale Monthly Analytics",
            Nothing,
            False))

        ' Extra1New entries begin here. The eighth argument is True for these two and False for
        ' every Extra1New entry after them.
        definitions.Add(New AnalyticsReportDefinition(
            "ComparativeAnalysis_AllSopcStockCompanyWise",
            "All SOPC Stock Company Wise Analytics",
            "Comparative Analysis",
            GetType(Extra1New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasComparativeAnalysisAllSopcStockCompanyWiseColumns),
            "AllSOPCToolStripMenuItem",
            "Please display the All SOPC Stock Company Wise report before opening this Analytics preview.",
            True,
            False,
            "ALL SOPC Stock Company Wise",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "ComparativeAnalysis_CompanyWiseSOPC",
            "Company Wise SOPC Analytics",
            "Comparative Analysis",
            GetType(Extra1New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasComparativeAnalysisCompanyWiseSopcColumns),
            "CompanyPartyProductToolStripMenuItem",
            "Please display the Company Wise SOPC report before opening this Analytics preview.",
            True,
            False,
            "Company Wise SOPC",
            Nothing,
            False))

        ' The key carries the Inventory_Sales_ prefix but the host type is Extra1New, so
        ' GetForForm11 does not return it. Grouping by host always follows ExpectedHostType, never
        ' the key text.
        definitions.Add(New AnalyticsReportDefinition(
            "Inventory_Sales_SalesMan_SalesManOutstanding",
            "Salesman Outstanding Analytics",
            "Outstanding",
            GetType(Extra1New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasInventorySalesSalesManOutstandingColumns),
            "mnurptallsalesmanbysalesmanoutstanding",
            "Please display the Salesman Outstanding report before opening this Analytics preview.",
            False,
            False,
            "Bill Wise Outstanding By Sales Exec",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "SalesMan_Summary_SalesSummary",
            "Salesman Sales Summary Analytics",
            "Summary",
            GetType(Extra1New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasSalesManSummarySalesSummaryColumns),
            "mnurptallsalesman1",
            "Please display the Salesman Sales Summary report before opening this Analytics preview.",
            False,
            False,
            "Sales Summary",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "SalesMan_Collection_SalesManCollectionDetailSummary",
            "Salesman Collection Detail/Summary Analytics",
            "Collection",
            GetType(Extra1New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasSalesManCollectionSalesManCollectionDetailSummaryColumns),
            "mnumonthlycollection",
            "Please display the Salesman Collection Detail/Summary report before opening this Analytics preview.",
            False,
            False,
            "Sale Man Collection [Detail/Summary]",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "SalesMan_Contribution_HQtrWiseMBOReport",
            "H.Qtr Wise MBO Analytics",
            "Contribution",
            GetType(Extra1New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasSalesManContributionHQtrWiseMBOColumns),
            "mnurptallsalesmanMBO",
            "Please display the H.Qtr Wise MBO report before opening this Analytics preview.",
            False,
            False,
            "Hqtr Wise MBO Report",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "SalesMan_Contribution_CompanySalesManWiseContributionReport",
            "Company Sales Man Wise Contribution Analytics",
            "Contribution",
            GetType(Extra1New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasSalesManContributionCompanySalesManWiseContributionColumns),
            "mnurptExtra_13",
            "Please display the Company Sales Man Wise Contribution report before opening this Analytics preview.",
            False,
            False,
            "Company Salesman Wise Contribution Details",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Salesman_Salesmanwise_SalesManWiseAnalysisReport",
            "SalesMan Wise Analysis Analytics",
            "SalesMan Wise",
            GetType(Extra1New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasSalesManSalesmanwiseSalesManWiseAnalysisColumns),
            "mnurptsalesmanwisesalesreturn",
            "Please display the SalesMan Wise Analysis report before opening this Analytics preview.",
            False,
            False,
            "SalesManWise Analysis Report",
            Nothing,
            False))

        ' Management tabs
        definitions.Add(New AnalyticsReportDefinition(
            "MSR_OverallPerformance_MSR",
            "MSR Overall Performance Analytics",
            "Management",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasManagementOverallColumns),
            "mnuanalyticalmsr",
            "Please display the MSR Overall Performance report before opening this Analytics preview.",
            False,
            False,
            "Overall Performance MSR Analytics",
            Nothing,
            True))

        ' The four Overall Performance entries (MSR, RSM, ASM and Party ALL) share
        ' HasManagementOverallColumns. The MSR entry just above is the only definition in the
        ' catalogue whose last argument is True.
        definitions.Add(New AnalyticsReportDefinition(
            "Management_OverallPerformance_RSM",
            "Management Overall Performance RSM Analytics",
            "Management",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasManagementOverallColumns),
            "mnuanalyticalrsm",
            "Please display the Management Overall Performance RSM report before opening this Analytics preview.",
            False,
            False,
            "Overall Performance RSM Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Management_OverallPerformance_ASM",
            "Management Overall Performance ASM Analytics",
            "Management",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasManagementOverallColumns),
            "mnuanalyticaloverallasm",
            "Please display the Management Overall Performance ASM report before opening this Analytics preview.",
            False,
            False,
            "Overall Performance ASM Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Management_OverallPerformance_PartyAll",
            "Management Overall Performance Party ALL Analytics",
            "Management",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasManagementOverallColumns),
            "mnuanalyticaloverallall",
            "Please display the Management Overall Performance Party ALL report before opening this Analytics preview.",
            False,
            False,
            "Overall Performance Party ALL Analytics",
            Nothing,
            False))

        ' This entry and the two after it share HasManagementAnalysisColumns, so a change to that
        ' check affects all three.
        definitions.Add(New AnalyticsReportDefinition(
            "Management_CompByEntity_ASM",
            "Management Comp. By Entity ASM Analytics",
            "Management",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasManagementAnalysisColumns),
            "mnumgtcriticalbyentityasm",
            "Please display the Management Comp. By Entity ASM report before opening this Analytics preview.",
            False,
            False,
            "Comp. By Entity ASM Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Management_MSRAnalysis_MonthlyRatio",
            "Management MSR Monthly Ratio Analytics",
            "Management",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasManagementAnalysisColumns),
            "mnumgtcriticalmsranalratio",
            "Please display the Management MSR Monthly Ratio Analysis report before opening this Analytics preview.",
            False,
            False,
            "MSR Monthly Ratio Analysis Analytics",
            Nothing,
            False))

        definitions.Add(New AnalyticsReportDefinition(
            "Management_MSRAnalysis_TargetSaleSample",
            "Management MSR Target Sale Sample Analytics",
            "Management",
            GetType(Form111New),
            New AnalyticsGridValidator(AddressOf ReportAnalyticsLauncher.HasManagementAnalysisColumns),
            "mnumgtcriticalmsranalmsrTarget",
            "Please display the Management MSR Target/Sale/Sample report before opening this Analytics preview.",
            False,
            False,
            "MSR Target/Sale/Sample Analytics",
            Nothing,
            False))

        ' Runs after the last Add so duplicates across the whole list are caught. It throws
        ' instead of returning a flag, so an invalid catalogue is never returned and Definitions
        ' is never assigned one.
        ValidateDefinitions(definitions)

        Return definitions
    End Function

    ''' <summary>
    ''' Checks entries in list order and throws an InvalidOperationException for the first failing
    ''' entry, so each run reports only one problem. The message names the offending key, or, for
    ''' the last check, the clashing host/source pair.
    ''' </summary>
    Private Shared Sub ValidateDefinitions(definitions As List(Of AnalyticsReportDefinition))
        ' Both sets use the same ordinal, case-insensitive comparer as TryGet, so keys or source
        ' names that differ only in letter case count as duplicates.
        Dim keys As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim hostSources As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        For Each definition As AnalyticsReportDefinition In definitions
            ' Null entries and blank keys are rejected first, because the key set and every later
            ' message read definition.Key.
            If definition Is Nothing OrElse String.IsNullOrWhiteSpace(definition.Key) Then
                Throw New InvalidOperationException("An Analytics report key is missing.")
            End If

            ' HashSet.Add returns False when an equal key is already present, which is how a
            ' repeat is detected. For example, adding "msr_overallperformance_msr" after
            ' "MSR_OverallPerformance_MSR" would throw here.
            If Not keys.Add(definition.Key) Then
                Throw New InvalidOperationException("Duplicate Analytics report key: " & definition.Key)
            End If

            ' This check must come before hostSourceKey is built, because that line reads
            ' ExpectedHostType.FullName and would otherwise fail with a NullReferenceException.
            If definition.ExpectedHostType Is Nothing Then
                Throw New InvalidOperationException("Analytics host type is missing for " & definition.Key)
            End If

            ' This check and the next two rely on AnalyticsReportDefinition's own rules for what
            ' counts as a present command, a present validator and a valid source control. This
            ' loop only turns a failed check into an exception.
            If String.IsNullOrWhiteSpace(definition.AnalyzerCommand) Then
                Throw New InvalidOperationException("Analytics analyzer command is missing for " & definition.Key)
            End If

            If Not definition.HasValidator Then
                Throw New InvalidOperationException("Analytics validator is missing for " & definition.Key)
            End If

            If Not definition.HasValidSourceControl() Then
                Throw New InvalidOperationException("Analytics source control is invalid for " & definition.Key & ": " & definition.SourceControlName)
            End If

            ' Joins the full host type name and the source control name with a pipe. The same
            ' source name may therefore appear under different host types, but not twice under
            ' one. For example, two Form111New entries with the same SourceControlName would build
            ' identical text, and the second would throw.
            Dim hostSourceKey As String = definition.ExpectedHostType.FullName & "|" & definition.SourceControlName
            If Not hostSources.Add(hostSourceKey) Then
                Throw New InvalidOperationException("Duplicate Analytics host/source mapping: " & hostSourceKey)
            End If
        Next
    End Sub

End Class
