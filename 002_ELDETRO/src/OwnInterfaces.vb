''' <summary>
''' A report form that can show the analytics preview over its report grid
''' (Form11New, Form111New, Extra1New); used by AnalyticsReportHostController.
''' Friend because AnalyticsReportContext is Friend. The implementers' AnalyticsGrid property
''' (used by the controller) joins the interface once they declare it with Implements.
''' </summary>
Friend Interface IAnalyticsReportHost
    ReadOnly Property AnalyticsReportCaption As String
    ReadOnly Property AnalyticsOwnerForm As Form
    ReadOnly Property AnalyticsContentPanel As ToolStripContentPanel
    ReadOnly Property AnalyticsGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Sub ShowAnalyticsPreview(context As AnalyticsReportContext)
    Sub OpenLegacyReportEmail()
End Interface

''' <summary>
''' Checks that a report grid has the columns an analytics report needs
''' (ReportAnalyticsLauncher.Has…Columns).
''' </summary>
Friend Delegate Function AnalyticsGridValidator(ByRef reportGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Boolean

''' <summary>
''' Starts the cloud-sync provider clients and opens folders (WindowsLocalProcessHost).
''' </summary>
Public Interface ILocalProcessHost
    Function IsRunning(processName As String) As Boolean
    Sub StartExecutable(executablePath As String)
    Sub OpenFolder(folderPath As String)
End Interface

''' <summary>
''' Tells whether an executable is signed by the expected publisher (WindowsAuthenticodeVerifier).
''' </summary>
Public Interface IExecutableTrustVerifier
    Function IsTrusted(executablePath As String, expectedPublisherText As String) As Boolean
End Interface

''' <summary>
''' One reachability request used by BrilelioInternetProbe (BrilelioHttpInternetRequest).
''' </summary>
Public Interface IBrilelioInternetRequest
    Function CanReach(target As Uri, timeoutMilliseconds As Integer) As Boolean
End Interface
