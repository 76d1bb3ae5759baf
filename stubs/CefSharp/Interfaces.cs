// Stand-in for the CefSharp browser engine: the interfaces, enums and value types of CefSharp
// that Brilelio.Browser calls, with the members it uses.
namespace CefSharp;

public interface IWebBrowser
{
    string Address { get; }
    bool IsBrowserInitialized { get; }
    void LoadUrl(string url);
}

public interface IBrowser
{
    int Identifier { get; }
}

public interface IFrame : IDisposable
{
    bool IsMain { get; }
    string Url { get; }
    Task<JavascriptResponse> EvaluateScriptAsync(string script, string? scriptUrl = "about:blank", int startLine = 1, TimeSpan? timeout = null);
    /// <summary>The frame's text as the engine renders it (no script needed).</summary>
    Task<string> GetTextAsync();
    Task<string> GetSourceAsync();
}

public interface IRequest
{
    string Url { get; }
    string Method { get; }
    ResourceType ResourceType { get; }
}

public interface IRequestCallback : IDisposable
{
    void Continue(bool allow);
    void Cancel();
}

public interface IRequestHandler
{
    bool OnBeforeBrowse(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, bool userGesture, bool isRedirect);
    bool OnOpenUrlFromTab(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, string targetUrl, WindowOpenDisposition targetDisposition, bool userGesture);
    IResourceRequestHandler? GetResourceRequestHandler(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, bool isNavigation, bool isDownload, string requestInitiator, ref bool disableDefaultHandling);
}

public interface IResourceRequestHandler : IDisposable
{
    CefReturnValue OnBeforeResourceLoad(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, IRequestCallback callback);
    bool OnProtocolExecution(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request);
}

public interface IDownloadHandler
{
    bool CanDownload(IWebBrowser chromiumWebBrowser, IBrowser browser, string url, string requestMethod);
    bool OnBeforeDownload(IWebBrowser chromiumWebBrowser, IBrowser browser, DownloadItem downloadItem, IBeforeDownloadCallback callback);
    void OnDownloadUpdated(IWebBrowser chromiumWebBrowser, IBrowser browser, DownloadItem downloadItem, IDownloadItemCallback callback);
}

public interface IBeforeDownloadCallback : IDisposable
{
    void Continue(string downloadPath, bool showDialog);
}

public interface IDownloadItemCallback : IDisposable
{
    void Cancel();
}

public sealed class DownloadItem
{
    public int Id { get; set; }
    public string Url { get; set; } = string.Empty;
    public string SuggestedFileName { get; set; } = string.Empty;
    public string MimeType { get; set; } = string.Empty;
    public long TotalBytes { get; set; }
    public long ReceivedBytes { get; set; }
    public string FullPath { get; set; } = string.Empty;
    public bool IsInProgress { get; set; }
    public bool IsComplete { get; set; }
    public bool IsCancelled { get; set; }
}

public interface ILifeSpanHandler
{
    /// <summary>Return true to stop the engine from opening its own popup window.</summary>
    bool OnBeforePopup(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, string targetUrl, string targetFrameName, WindowOpenDisposition targetDisposition, bool userGesture, out IWebBrowser? newBrowser);
}

public interface IDialogHandler
{
    /// <summary>Return true when the handler answered through the callback.</summary>
    bool OnFileDialog(IWebBrowser chromiumWebBrowser, IBrowser browser, CefFileDialogMode mode, string title, string defaultFilePath, IReadOnlyCollection<string> acceptFilters, IFileDialogCallback callback);
}

public interface IFileDialogCallback : IDisposable
{
    void Continue(List<string> filePaths);
    void Cancel();
}

public sealed class JavascriptResponse
{
    public bool Success { get; set; }
    public string? Message { get; set; }
    public object? Result { get; set; }
}

public enum CefReturnValue { Cancel = 0, Continue = 1, ContinueAsync = 2 }

public enum CefErrorCode
{
    None = 0,
    Failed = -2,
    Aborted = -3,
    FileNotFound = -6,
    TimedOut = -7,
    ConnectionRefused = -102,
    BlockedByClient = -20,
    NameNotResolved = -105,
    InvalidUrl = -300,
    UnknownUrlScheme = -302
}

public enum ResourceType { MainFrame = 0, SubFrame, Stylesheet, Script, Image, FontResource, SubResource, Object, Media, Worker, SharedWorker, Prefetch, Favicon, Xhr, Ping, ServiceWorker, CspReport, PluginResource }

public enum WindowOpenDisposition { Unknown = 0, CurrentTab, SingletonTab, NewForegroundTab, NewBackgroundTab, NewPopup, NewWindow, SaveToDisk, OffTheRecord, IgnoreAction }

public enum CefFileDialogMode { Open = 0, OpenMultiple, OpenFolder, Save }

public enum LogSeverity { Default = 0, Verbose = 1, Debug = 1, Info, Warning, Error, Fatal, Disable = 99 }
